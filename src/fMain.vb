' Builds and runs the main MDI window of the surface-water program: it adds ribbon menus at load,
' opens or creates a database, and opens child forms for data, graphs, statistics, analysis and
' reports. Database setup runs in order: NewDBA or the Access open dialog sets DBFile, SetDBA
' makes the adapter and calls SetStatus, and GetData fills the data menu and colours. SetStatus
' closes every child form except the background form and sets query fragments that depend on
' DBType. Most menu handlers go through ShowForm, and the Show… helpers first look for an open
' child with the same title and show it instead of making a copy. Option Compare Text makes all
' string comparisons here case-insensitive, including title matching and the Replace and Mid
' checks.
Option Compare Text

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Diagnostics
Imports Microsoft.VisualBasic.ControlChars

Imports C1.Win.C1Ribbon
Imports C1.Win.C1TrueDBGrid
Imports C1.Win.C1Input
Imports C1.Win.C1Chart
Imports C1.C1Pdf

Public Class fMain

    ''' <summary>
    ''' Setting e.Cancel keeps the save dialog open, so the user cannot pick an existing file.
    ''' NewDBA relies on this, because its File.Copy of the .MDB template does not overwrite.
    ''' </summary>
    Private Sub dFileS_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dFileS.FileOk
        e.Cancel = IO.File.Exists(dFileS.FileName)
        If e.Cancel Then MsgBox("Database already exists.", MsgBoxStyle.Information)
    End Sub

    Private Sub fMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Escape only sets the Cancel flag to True. Nothing in this file clears it.
        If e.KeyCode = Keys.Escape Then Cancel = True
    End Sub

    ''' <summary>
    ''' The ribbon submenus are built here in code rather than in the designer. Each button gets its
    ''' Click handler through AddHandler, which is why most handlers below have no Handles clause.
    ''' </summary>
    Private Sub fMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set Variables
        Dim R As New RibbonMenu     ' Default Database
        Dim DB As RibbonButton      ' MS Access (Default)
        Dim DM As New RibbonMenu    ' Database By Wizard
        Dim D1 As RibbonButton      ' MS Access (Wizard)
        Dim D3 As RibbonButton      ' MS SQL (Wizard)
        Dim DB3 As RibbonButton     ' MS SQL (Default)
        Dim D2 As RibbonButton      ' Oracle (Wizard)
        Dim DB2 As RibbonButton     ' Oracle (Default)
        Dim MA As RibbonButton      ' MS Access
        Dim MS As RibbonButton      ' MS SQL
        Dim MO As RibbonButton      ' Oracle
        Dim M1 As RibbonButton      ' to Screen
        Dim M2 As RibbonButton      ' Direct to Database
        Dim DP As RibbonButton      ' Profile        
        Dim DE As RibbonButton      ' Elevation
        Dim DF As RibbonButton      ' Flow
        Dim DT As RibbonButton      ' Trend
        Dim DTS As RibbonButton     ' Seasonal Trend
        Dim DD As RibbonButton      ' Distance Plot
        Dim DR As RibbonButton      ' Range Plot
        Dim DC As RibbonButton      ' Comparison
        Dim DS As RibbonButton      ' Stratification
        Dim DZ1 As RibbonButton     ' Zooplankton Concentration
        Dim DZ2 As RibbonButton     ' Zooplankton Biomass
        Dim DZ3 As RibbonButton     ' Phytoplankton Concentration
        Dim DZ4 As RibbonButton     ' Phytoplankton Biomass
        Dim SD As RibbonButton      ' Descriptive Statistic
        Dim SA_S As RibbonButton    ' Average Statistic
        Dim SA As RibbonButton      ' All Parameter Average Statistic
        Dim AL As RibbonButton      ' Loading
        Dim AT As RibbonButton      ' Mass Balance
        Dim AM As RibbonButton      ' Trophic State Index
        Dim RDP As RibbonButton     ' Profile  
        Dim RDZ1 As RibbonButton    ' Zooplankton Concentration %
        Dim RDZ2 As RibbonButton    ' Zooplankton Biomass %
        Dim RDZ3 As RibbonButton    ' Phytoplankton Concentration %
        Dim RDZ4 As RibbonButton    ' Phytoplankton Biomass %
        Dim RME As RibbonButton     ' Elevation
        Dim RMF As RibbonButton     ' Flow
        Dim RMT As RibbonButton     ' Trend
        Dim RMD As RibbonButton     ' Distance Plot
        Dim RMR As RibbonButton     ' Range Plot
        Dim RMC As RibbonButton     ' Comparison Plot
        Dim RMS As RibbonButton     ' Stratification
        Dim RMZ1 As RibbonButton    ' Zooplankton Concentration
        Dim RMZ2 As RibbonButton    ' Zooplankton Biomass
        Dim RMZ3 As RibbonButton    ' Phytoplankton Concentration
        Dim RMZ4 As RibbonButton    ' Phytoplankton Biomass
        Dim RYE As RibbonButton     ' Elevation
        Dim RYF As RibbonButton     ' Flow
        Dim RYT As RibbonButton     ' Trend
        Dim RYTS As RibbonButton    ' Seasonal Trend
        Dim RYD As RibbonButton     ' Distance Plot
        Dim RYR As RibbonButton     ' Range Plot
        Dim RYC As RibbonButton     ' Comparison Plot
        Dim RYS As RibbonButton     ' Stratification
        Dim RYZ1 As RibbonButton    ' Zooplankton Concentration
        Dim RYZ2 As RibbonButton    ' Zooplankton Biomass
        Dim RYZ3 As RibbonButton    ' Phytoplankton Concentration
        Dim RYZ4 As RibbonButton    ' Phytoplankton Biomass

        ' New Database
        ' - Default & Wizard
        DB = New RibbonButton("MS Access", rDatabaseN.SmallImage)
        D1 = New RibbonButton("MS Access", rDatabaseN.SmallImage)
        DB3 = New RibbonButton("MS SQL", rDatabaseN.SmallImage)
        D3 = New RibbonButton("MS SQL", rDatabaseN.SmallImage)
        DB2 = New RibbonButton("Oracle", rDatabaseN.SmallImage)
        D2 = New RibbonButton("Oracle", rDatabaseN.SmallImage)
        R.Text = "Default Database"
        R.ToolTip = "Create new database based on default data structure"
        R.SmallImage = rDatabaseN.SmallImage
        R.Items.Add(DB)
        R.Items.Add(DB3)
        R.Items.Add(DB2)
        ' DB2 is the Oracle button and DB3 the MS SQL button, so the handler suffixes O and S
        ' follow the database, not the variable number.
        AddHandler DB.Click, AddressOf rDatabaseNTA_Click
        AddHandler DB2.Click, AddressOf rDatabaseNTO_Click
        AddHandler DB3.Click, AddressOf rDatabaseNTS_Click
        DM.Text = "Database By Wizard"
        DM.ToolTip = "Create new database with step by step guidance"
        DM.SmallImage = rDatabaseN.SmallImage
        DM.Items.Add(D1)
        DM.Items.Add(D3)
        DM.Items.Add(D2)
        ' Both submenus are added under rDatabaseN, so its dropdown shows "Default Database" first
        ' and "Database By Wizard" second.
        rDatabaseN.Items.Add(R)
        rDatabaseN.Items.Add(DM)
        AddHandler D1.Click, AddressOf rDatabaseNWA_Click
        AddHandler D2.Click, AddressOf rDatabaseNWO_Click
        AddHandler D3.Click, AddressOf rDatabaseNWS_Click

        ' Open Existing Database
        ' - MS Access
        ' - MS SQL
        ' - Oracle
        MA = New RibbonButton("MS Access", rDatabaseO.SmallImage)
        MS = New RibbonButton("MS SQL", rDatabaseO.SmallImage)
        MO = New RibbonButton("Oracle", rDatabaseO.SmallImage)
        rDatabaseO.Items.Add(MA)
        rDatabaseO.Items.Add(MS)
        rDatabaseO.Items.Add(MO)
        ' As with the new-database buttons, MO goes to the Oracle handler and MS to the SQL
        ' handler.
        AddHandler MA.Click, AddressOf rDatabaseOA_Click
        AddHandler MO.Click, AddressOf rDatabaseOO_Click
        AddHandler MS.Click, AddressOf rDatabaseOS_Click

        ' Import
        ' - To Screen  
        ' - Direct to Database
        M1 = New RibbonButton("Import To Screen", rDataI.SmallImage)
        M2 = New RibbonButton("Import Directly To Database", rDataI.SmallImage)
        ' The <br> tags in the tooltip text act as line breaks in the ribbon tooltip.
        M1.ToolTip = "Import ALL DATA to screen.<br>" & _
            "You will have the ability to edit the imported data<br>" & _
            "and then save them to database."
        M2.ToolTip = "Import ONLY VALID DATA.<br>You will see an error list of invalid data (if any)."
        rDataI.Items.Add(M1)
        rDataI.Items.Add(M2)
        AddHandler M1.Click, AddressOf rDataI1_Click
        AddHandler M2.Click, AddressOf rDataI2_Click

        ' View Graph
        ' - Profile
        ' Environment Factor
        ' - Elevation
        ' - Flow
        ' End Of Environment Factor
        ' Input Loading
        ' - Trend
        ' - Seasonal Trend
        ' - Distance Plot
        ' - Range Plot
        ' - Comparison 
        ' - Stratification  { Calculation }
        ' - Zooplankton Concentration
        ' - Zooplankton Biomass
        ' - Phytoplankton Concentration
        ' - Phytoplankton Biomass
        ' End Of Input Loading
        DP = New RibbonButton("Profile", rGraph.SmallImage)
        DE = New RibbonButton("Elevation", rGraph.SmallImage)
        DF = New RibbonButton("Flow", rGraph.SmallImage)
        DT = New RibbonButton("Trend", rGraph.SmallImage)
        DTS = New RibbonButton("Seasonal Trend", rGraph.SmallImage)
        DD = New RibbonButton("Distance Plot", rGraph.SmallImage)
        DR = New RibbonButton("Range Plot", rGraph.SmallImage)
        DC = New RibbonButton("Comparison", rGraph.SmallImage)
        DS = New RibbonButton("Stratification", rGraph.SmallImage)
        DZ1 = New RibbonButton("Zooplankton Concentration", rGraph.SmallImage)
        DZ2 = New RibbonButton("Zooplankton Biomass", rGraph.SmallImage)
        DZ3 = New RibbonButton("Phytoplankton Concentration", rGraph.SmallImage)
        DZ4 = New RibbonButton("Phytoplankton Biomass", rGraph.SmallImage)
        '--------------------------------------------------------
        DE.Tag = "Elevation"
        DF.Tag = "Flow"
        DZ1.Tag = "Zooplankton Concentration"
        DZ2.Tag = "Zooplankton Biomass"
        DZ3.Tag = "Phytoplankton Concentration"
        DZ4.Tag = "Phytoplankton Biomass"
        '--------------------------------------------------------
        rGraph.Items.Add(DP)
        rGraph.Items.Add(DE)
        rGraph.Items.Add(DF)
        rGraph.Items.Add(DT)
        rGraph.Items.Add(DTS)
        rGraph.Items.Add(DD)
        rGraph.Items.Add(DR)
        rGraph.Items.Add(DC)
        rGraph.Items.Add(DS)
        rGraph.Items.Add(DZ1)
        rGraph.Items.Add(DZ2)
        rGraph.Items.Add(DZ3)
        rGraph.Items.Add(DZ4)
        '--------------------------------------------------------
        AddHandler DP.Click, AddressOf rGraphP_Click
        ' Elevation and Flow share one handler, and the four plankton buttons below share another.
        ' The shared handler opens a separate child form per caption.
        AddHandler DE.Click, AddressOf rGraphEF_Click
        AddHandler DF.Click, AddressOf rGraphEF_Click
        AddHandler DT.Click, AddressOf rGraphT_Click
        AddHandler DTS.Click, AddressOf rGraphTS_Click
        AddHandler DD.Click, AddressOf rGraphD_Click
        AddHandler DR.Click, AddressOf rGraphR_Click
        AddHandler DC.Click, AddressOf rGraphC_Click
        AddHandler DS.Click, AddressOf rGraphS_Click
        AddHandler DZ1.Click, AddressOf rGraphPZ_Click
        AddHandler DZ2.Click, AddressOf rGraphPZ_Click
        AddHandler DZ3.Click, AddressOf rGraphPZ_Click
        AddHandler DZ4.Click, AddressOf rGraphPZ_Click

        ' Statistic
        ' - Descriptive
        ' - Average Per Parameter
        ' - Average All Parameter
        SD = New RibbonButton("Descriptive", rStatistic.SmallImage)
        SA_S = New RibbonButton("Average", rStatistic.SmallImage)
        SA = New RibbonButton("All Parameters Average", rStatistic.SmallImage)
        rStatistic.Items.Add(SD)
        rStatistic.Items.Add(SA_S)
        rStatistic.Items.Add(SA)
        AddHandler SD.Click, AddressOf rStatisticD_Click
        AddHandler SA_S.Click, AddressOf rStatisticA_Click
        AddHandler SA.Click, AddressOf rStatisticAA_Click

        ' Analysis
        ' - Loading
        ' - Mass Balance
        ' - Trophic State Index
        AL = New RibbonButton("Loading", rAnalysis.SmallImage)
        ' AT (Mass Balance) is created after AM, but it is added before AM. The menu order is
        ' therefore Loading, Mass Balance, Trophic State Index.
        AM = New RibbonButton("Trophic State Index", rAnalysis.SmallImage)
        AT = New RibbonButton("Mass Balance", rAnalysis.SmallImage)
        '--------------------------------------------------------
        rAnalysis.Items.Add(AL)
        rAnalysis.Items.Add(AT)
        rAnalysis.Items.Add(AM)
        '--------------------------------------------------------
        AddHandler AL.Click, AddressOf rAnalysisL_Click
        AddHandler AT.Click, AddressOf rAnalysisM_Click
        AddHandler AM.Click, AddressOf rAnalysisT_Click

        ' Daily Report
        ' - Profile
        ' - Zooplankton Concentration Percentage
        ' - Zooplankton Biomass Percentage
        ' - Phytoplankton Concentration Percentage
        ' - Phytoplankton Biomass Percentage
        RDP = New RibbonButton("Profile", rReportD.SmallImage)
        RDZ1 = New RibbonButton("Zooplankton Concentration Percentage", rReportD.SmallImage)
        RDZ2 = New RibbonButton("Zooplankton Biomass Percentage", rReportD.SmallImage)
        RDZ3 = New RibbonButton("Phytoplankton Concentration Percentage", rReportD.SmallImage)
        RDZ4 = New RibbonButton("Phytoplankton Biomass Percentage", rReportD.SmallImage)
        '--------------------------------------------------------
        rReportD.Items.Add(RDP)
        rReportD.Items.Add(RDZ1)
        rReportD.Items.Add(RDZ2)
        rReportD.Items.Add(RDZ3)
        rReportD.Items.Add(RDZ4)
        '--------------------------------------------------------
        AddHandler RDP.Click, AddressOf rReportDP_Click
        ' All four percentage buttons go to one handler. It passes the full caption, including "
        ' Percentage", to ShowFormReportPZ, which removes that word for the form's Tag.
        AddHandler RDZ1.Click, AddressOf rReportDPZ_Click
        AddHandler RDZ2.Click, AddressOf rReportDPZ_Click
        AddHandler RDZ3.Click, AddressOf rReportDPZ_Click
        AddHandler RDZ4.Click, AddressOf rReportDPZ_Click

        ' Monthly Report
        ' Environment Factor
        ' - Elevation
        ' - Flow
        ' End Of Environment Factor
        ' Input Loading
        ' - Trend
        ' - Distance Plot
        ' - Range Plot
        ' - Comparison 
        ' - Stratification  { Calculation }
        ' - Zooplankton Concentration
        ' - Zooplankton Biomass
        ' - Phytoplankton Concentration
        ' - Phytoplankton Biomass
        ' End Of Input Loading
        RME = New RibbonButton("Elevation", rReportM.SmallImage)
        RMF = New RibbonButton("Flow", rReportM.SmallImage)
        RMT = New RibbonButton("Trend", rReportM.SmallImage)
        RMD = New RibbonButton("Distance Plot", rReportM.SmallImage)
        RMR = New RibbonButton("Range Plot", rReportM.SmallImage)
        RMC = New RibbonButton("Comparison", rReportM.SmallImage)
        RMS = New RibbonButton("Stratification", rReportM.SmallImage)
        RMZ1 = New RibbonButton("Zooplankton Concentration", rReportM.SmallImage)
        RMZ2 = New RibbonButton("Zooplankton Biomass", rReportM.SmallImage)
        RMZ3 = New RibbonButton("Phytoplankton Concentration", rReportM.SmallImage)
        RMZ4 = New RibbonButton("Phytoplankton Biomass", rReportM.SmallImage)
        '--------------------------------------------------------
        rReportM.Items.Add(RME)
        rReportM.Items.Add(RMF)
        rReportM.Items.Add(RMT)
        rReportM.Items.Add(RMD)
        rReportM.Items.Add(RMR)
        rReportM.Items.Add(RMC)
        rReportM.Items.Add(RMS)
        rReportM.Items.Add(RMZ1)
        rReportM.Items.Add(RMZ2)
        rReportM.Items.Add(RMZ3)
        rReportM.Items.Add(RMZ4)
        '--------------------------------------------------------
        AddHandler RME.Click, AddressOf rReportMEF_Click
        AddHandler RMF.Click, AddressOf rReportMEF_Click
        AddHandler RMT.Click, AddressOf rReportMT_Click
        AddHandler RMD.Click, AddressOf rReportMD_Click
        AddHandler RMR.Click, AddressOf rReportMR_Click
        AddHandler RMC.Click, AddressOf rReportMC_Click
        AddHandler RMS.Click, AddressOf rReportMS_Click
        AddHandler RMZ1.Click, AddressOf rReportMPZ_Click
        AddHandler RMZ2.Click, AddressOf rReportMPZ_Click
        AddHandler RMZ3.Click, AddressOf rReportMPZ_Click
        AddHandler RMZ4.Click, AddressOf rReportMPZ_Click

        ' Yearly Report
        ' Environment Factor
        ' - Elevation
        ' - Flow
        ' End Of Environment Factor
        ' Input Loading
        ' - Trend
        ' - Seasonal Trend
        ' - Distance Plot
        ' - Range Plot
        ' - Comparison 
        ' - Stratification  { Calculation }
        ' - Zooplankton Concentration
        ' - Zooplankton Biomass
        ' - Phytoplankton Concentration
        ' - Phytoplankton Biomass
        ' End Of Input Loading
        RYE = New RibbonButton("Elevation", rReportY.SmallImage)
        RYF = New RibbonButton("Flow", rReportY.SmallImage)
        RYT = New RibbonButton("Trend", rReportY.SmallImage)
        RYTS = New RibbonButton("Seasonal Trend", rReportY.SmallImage)
        RYD = New RibbonButton("Distance Plot", rReportY.SmallImage)
        RYR = New RibbonButton("Range Plot", rReportY.SmallImage)
        RYC = New RibbonButton("Comparison", rReportY.SmallImage)
        RYS = New RibbonButton("Stratification", rReportY.SmallImage)
        RYZ1 = New RibbonButton("Zooplankton Concentration", rReportY.SmallImage)
        RYZ2 = New RibbonButton("Zooplankton Biomass", rReportY.SmallImage)
        RYZ3 = New RibbonButton("Phytoplankton Concentration", rReportY.SmallImage)
        RYZ4 = New RibbonButton("Phytoplankton Biomass", rReportY.SmallImage)
        '--------------------------------------------------------
        rReportY.Items.Add(RYE)
        rReportY.Items.Add(RYF)
        rReportY.Items.Add(RYT)
        rReportY.Items.Add(RYTS)
        rReportY.Items.Add(RYD)
        rReportY.Items.Add(RYR)
        rReportY.Items.Add(RYC)
        rReportY.Items.Add(RYS)
        rReportY.Items.Add(RYZ1)
        rReportY.Items.Add(RYZ2)
        rReportY.Items.Add(RYZ3)
        rReportY.Items.Add(RYZ4)
        '--------------------------------------------------------
        AddHandler RYE.Click, AddressOf rReportYEF_Click
        AddHandler RYF.Click, AddressOf rReportYEF_Click
        AddHandler RYT.Click, AddressOf rReportYT_Click
        AddHandler RYTS.Click, AddressOf rReportYTS_Click
        AddHandler RYD.Click, AddressOf rReportYD_Click
        AddHandler RYR.Click, AddressOf rReportYR_Click
        AddHandler RYC.Click, AddressOf rReportYC_Click
        AddHandler RYS.Click, AddressOf rReportYS_Click
        AddHandler RYZ1.Click, AddressOf rReportYPZ_Click
        AddHandler RYZ2.Click, AddressOf rReportYPZ_Click
        AddHandler RYZ3.Click, AddressOf rReportYPZ_Click
        AddHandler RYZ4.Click, AddressOf rReportYPZ_Click

        ' Deactivate Button (if not active)
        rActivationD.Enabled = KeyA.IsRegistered

        ' Set Program Path
        ApPath = Application.StartupPath & "\"
        If Not Directory.Exists(ADPath) Then Directory.CreateDirectory(ADPath)
        If Not Directory.Exists(DBPath) Then Directory.CreateDirectory(DBPath)
        ' Both the open and the save dialogs start in DBPath, which is created just above if it is
        ' missing.
        dFile.InitialDirectory = DBPath
        dFileS.InitialDirectory = DBPath

        ' Open Background Form
        With fBackGround
            .MdiParent = Me
            .Width = lBackGround.Width - 4
            .Height = lBackGround.Height - 4
            .Show()
        End With
        lBackGround.Visible = False
    End Sub

    Private Sub fMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The progress bar takes half the status bar minus 13 pixels. Its Maximum is 4 less than
        ' its width, so one unit is about one pixel. For example, a status bar 800 wide gives
        ' 800\2-13 = 387 wide and Maximum 383.
        rProgress.Width = sbStatus.Width \ 2 - 13
        rProgress.Maximum = rProgress.Width - 4
    End Sub

    Private Sub KeyD_OnActivationRequired(ByVal sender As Object, ByVal e As Ekc.Comp.DetectionEventArgs) Handles KeyD.OnActivationRequired
        ' The key type from the detection event is copied into KeyA before the activation dialog
        ' opens, so that dialog works with the same key type.
        KeyA.ActiveKeyType = e.ActiveKeyType
        ShowFormActivationA()
    End Sub

    Private Sub KeyD_OnBackgroundError(ByVal sender As Object, ByVal e As Ekc.Comp.BackgroundErrorEventArgs) Handles KeyD.OnBackgroundError
        ' The licence component stops the program only if the user answers Yes. Answering No lets
        ' it continue.
        e.Terminated = MsgBox(e.ErrStr & vbCrLf & "Do you want to exit?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.Yes
    End Sub

    Private Sub KeyD_OnDetectionError(ByVal sender As Object, ByVal e As Ekc.Comp.DetectionErrorEventArgs) Handles KeyD.OnDetectionError
        ' Unlike a background error, a detection error always sets Terminated, with no choice for
        ' the user.
        MsgBox(e.ErrStr)
        e.Terminated = True
    End Sub

    Private Sub KeyD_OnEvaluationReminder(ByVal sender As Object, ByVal e As Ekc.Comp.BackgroundEventArgs) Handles KeyD.OnEvaluationReminder
        MsgBox("This unregisterd version is used for evaluation purposes only." & vbCrLf & "To remove this popup reminder, please activate the product.", MsgBoxStyle.Information)
    End Sub

    Private Sub KeyD_OnExpire(ByVal sender As Object, ByVal e As Ekc.Comp.ExpirationEventArgs) Handles KeyD.OnExpire
        MsgBox("The license of this software has expired")
    End Sub

    Private Sub rActivationA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rActivationA.Click
        ShowFormActivationA()
    End Sub

    Private Sub rActivationC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rActivationC.Click
        ' Process.Start with a mailto target relies on the system's default mail handler. Any
        ' failure is reported as a missing email application.
        Try : Process.Start("mailto: contact@product-site.example") : Catch ex As Exception : MsgBox("Cannot find email application") : End Try
    End Sub

    Private Sub rActivationD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rActivationD.Click
        ShowFormActivationD()
    End Sub

    Private Sub rActivationH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rActivationH.Click
        ShowFormBrowser("Home Page", "http://www.product-site.example")
    End Sub

    Private Sub rActivationP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rActivationP.Click
        ShowFormBrowser("Purchase", "http://www.product-site.example/purchase/purchase.htm")
    End Sub

    Private Sub rActivationU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rActivationU.Click
        fActivationU.ShowDialog()
    End Sub

    Private Sub rAnalysisL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fAnalysisL)
    End Sub

    Private Sub rAnalysisM_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm(fAnalysisM)
    End Sub

    Private Sub rAnalysisT_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm(fAnalysisT)
    End Sub

    Private Sub rData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rData.Click
        ShowForm(fDataA)
    End Sub

    ''' <summary>
    ''' NewDBA clears dFileS.FileName whenever it stops early: missing templates, a cancelled
    ''' dialog, or an existing file. The empty-name check therefore skips GetData in all those
    ''' cases.
    ''' </summary>
    Private Sub rDatabaseNTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NewDBA()
        If dFileS.FileName = "" Then Exit Sub
        GetData()
    End Sub

    Private Sub rDatabaseNTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Default buttons show the default instance of the Oracle or SQL dialog. The wizard
        ' and open handlers below create a new instance with Wizard or Open set to True.
        fDatabaseNOO.ShowDialog()
    End Sub

    Private Sub rDatabaseNTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        fDatabaseNOS.ShowDialog()
    End Sub

    Private Sub rDatabaseNWA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Access wizard creates the file the same way as the default path, but opens
        ' fDatabaseP instead of calling GetData.
        NewDBA()
        If dFileS.FileName = "" Then Exit Sub
        fDatabaseP.ShowDialog()
    End Sub

    Private Sub rDatabaseNWO_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NewD As New fDatabaseNOO
        NewD.Wizard = True
        NewD.ShowDialog()
    End Sub

    Private Sub rDatabaseNWS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NewD As New fDatabaseNOS
        NewD.Wizard = True
        NewD.ShowDialog()
    End Sub

    Private Sub rDatabaseOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Open MS Access Database
        dFile.FileName = ""
        dFile.ShowDialog()
        If dFile.FileName = "" Then Exit Sub
        DBFile = dFile.FileName
        SetDBA()
        GetData()
    End Sub

    Private Sub rDatabaseOO_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Connect to Existing Oracle Database 
        Dim NewD As New fDatabaseNOO
        NewD.Open = True
        NewD.ShowDialog()
    End Sub

    Private Sub rDatabaseOS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Connect to Existing SQL Database 
        Dim NewD As New fDatabaseNOS
        NewD.Open = True
        NewD.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reuses an open child titled "Data (&lt;caption&gt;)" when one exists. Otherwise it creates a
    ''' new fData whose Tag holds the category name taken from the button caption. sender is
    ''' late-bound, so sender.Text must exist on whatever object raised the click.
    ''' </summary>
    Sub rDataD_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FD As fData
        Dim FF As Form
        For Each FF In MdiChildren
            If FF.Text = "Data (" & sender.Text & ")" Then ShowForm(FF) : Exit Sub
        Next
        FD = New fData
        FD.Text = "Data (" & sender.Text & ")"
        FD.Tag = sender.Text
        ShowForm(FD)
    End Sub

    Private Sub rDataE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rDataE.Click
        fDataE.ShowDialog()
    End Sub

    Private Sub rDataI1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fDataI1)
    End Sub

    Private Sub rDataI2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fDataI2.ShowDialog()
    End Sub

    Private Sub rDataS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passing False keeps fDataS at its own width instead of stretching it to the background
        ' width.
        ShowForm(fDataS, False)
    End Sub

    Private Sub rGoogleM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rGoogleM.Click
        ShowFormGoogle("View Map")
    End Sub

    Private Sub rGoogleS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rGoogleS.Click
        ShowFormGoogle("View Satellite")
    End Sub

    ''' <summary>
    ''' One fGraphEF form per caption. For example, Elevation opens "Graph (Elevation)" with Tag
    ''' "Elevation", and Flow gets its own separate window.
    ''' </summary>
    Private Sub rGraphEF_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FD As fGraphEF
        Dim FF As Form
        For Each FF In MdiChildren
            If FF.Text = "Graph (" & sender.Text & ")" Then ShowForm(FF) : Exit Sub
        Next
        FD = New fGraphEF
        FD.Text = "Graph (" & sender.Text & ")"
        FD.Tag = sender.Text
        ShowForm(FD)
    End Sub

    Private Sub rGraphC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fGraphC)
    End Sub

    Private Sub rGraphCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rGraphCP.Click
        ShowForm(fGraphCP, False)
    End Sub

    Private Sub rGraphCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rGraphCS.Click
        fGraphCS.ShowDialog()
    End Sub

    Private Sub rGraphD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fGraphD)
    End Sub

    Private Sub rGraphP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fGraphP)
    End Sub

    ''' <summary>
    ''' The four plankton buttons share this handler, and each gets its own fGraphPZ titled and
    ''' tagged by its caption.
    ''' </summary>
    Private Sub rGraphPZ_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FD As fGraphPZ
        Dim FF As Form
        For Each FF In MdiChildren
            If FF.Text = "Graph (" & sender.Text & ")" Then ShowForm(FF) : Exit Sub
        Next
        FD = New fGraphPZ
        FD.Text = "Graph (" & sender.Text & ")"
        FD.Tag = sender.Text
        ShowForm(FD)
    End Sub

    Private Sub rGraphR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fGraphR)
    End Sub

    Private Sub rGraphS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fGraphS)
    End Sub

    Private Sub rGraphT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fGraphT)
    End Sub

    Private Sub rGraphTS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm(fGraphTS)
    End Sub

    Private Sub rHelpA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rHelpA.Click
        fHelpA.ShowDialog()
    End Sub

    Private Sub rHelpE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rHelpE.Click
        ' The file is checked first so the user sees a readable message instead of an exception.
        ' Process.Start then opens it with whatever program the system links to .RTF files.
        If Not File.Exists(ApPath & "EULA.RTF") Then MsgBox("File '" & ApPath & "EULA.RTF' cannot be found") : Exit Sub
        Process.Start(ApPath & "EULA.RTF")
    End Sub

    Private Sub rHelpH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rHelpH.Click
        If Not File.Exists(ApPath & "Help Guide.CHM") Then MsgBox("File '" & ApPath & "Help Guide.CHM' cannot be found") : Exit Sub
        Process.Start(ApPath & "Help Guide.CHM")
    End Sub

    Private Sub rProjectP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rProjectP.Click
        ShowForm(fProjectP, False)
    End Sub

    Private Sub rProjectPr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rProjectPr.Click
        ShowForm(fProjectPr, False)
    End Sub

    Private Sub rProjectS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rProjectS.Click
        ShowForm(fProjectS, False)
    End Sub

    Private Sub rProjectT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rProjectT.Click
        ' Template is set before the form is shown, so fProjectT can read it when it opens.
        Template = True
        ShowForm(fProjectT, False)
    End Sub

    Private Sub rReportA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rReportA.Click
        ShowForm(fReportA)
    End Sub

    Private Sub rReportAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rReportAT.Click
        ShowForm(fReportAT)
    End Sub

    Private Sub rReportDP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowForm(fReportP)
    End Sub


    Private Sub rReportDPZ_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Report index 1 selects "Daily" in ShowFormReportPZ.
        ShowFormReportPZ(sender.Text, 1)
    End Sub

    Private Sub rReportMC_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The integer 1 becomes True for the Boolean ReportM parameter, giving the "Monthly"
        ' title. The yearly handlers pass 0, which becomes False.
        ShowFormReportC(1)
    End Sub

    Private Sub rReportMD_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportD(1)
    End Sub

    Private Sub rReportMEF_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportEF(sender.Text, 1)
    End Sub

    Private Sub rReportMPZ_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportPZ(sender.Text, 2)
    End Sub

    Private Sub rReportMR_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportR(1)
    End Sub

    Private Sub rReportMS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportS(1)
    End Sub

    Private Sub rReportMT_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportT(1)
    End Sub

    Private Sub rReportYC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowFormReportC(0)
    End Sub

    Private Sub rReportYD_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportD(0)
    End Sub

    Private Sub rReportYEF_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportEF(sender.Text, 0)
    End Sub

    Private Sub rReportYPZ_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Report index 3 selects "Yearly". For example, the Zooplankton Biomass button opens
        ' "Yearly Report (Zooplankton Biomass)".
        ShowFormReportPZ(sender.Text, 3)
    End Sub

    Private Sub rReportYR_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportR(0)
    End Sub

    Private Sub rReportYS_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportS(0)
    End Sub

    Private Sub rReportYT_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowFormReportT(0)
    End Sub

    Private Sub rReportYTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Seasonal trend is shown through the single default fReportTS instance, not through a
        ' ReportM helper.
        ShowForm(fReportTS)
    End Sub

    Private Sub rStatisticA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm(fStatisticA, False)
    End Sub

    Private Sub rStatisticAA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm(fStatisticAA)
    End Sub

    Private Sub rStatisticD_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowForm(fStatisticD, False)
    End Sub

    Private Sub rStatisticH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rStatisticH.Click
        ShowForm(fStatisticH)
    End Sub

    ''' <summary>
    ''' Called after a database becomes active. It rebuilds the Data menu and reloads the colour
    ''' table from the new database.
    ''' </summary>
    Sub GetData()
        ' Array Initiation: depth category
        Dim R As New DataTable          ' Result of Query
        Dim RB As RibbonButton          ' Ribbon Button
        Dim I As Integer                ' Loop Index
        ' Get Category Name
        mFunction.GetData(R, "SELECT Name FROM Category", True)
        ' Add Data Menu
        rData.Items.Clear()
        ' The Stratification entry always comes first. After it, each row of Category adds one
        ' button named Data1, Data2 and so on in query order, all sharing rDataD_Click.
        RB = New RibbonButton("Stratification", rData.SmallImage)
        RB.Name = "DataS"
        rData.Items.Add(RB)
        AddHandler RB.Click, AddressOf rDataS_Click
        For I = 0 To R.Rows.Count - 1
            RB = New RibbonButton(R.Rows(I).Item(0), rData.SmallImage)
            RB.Name = "Data" & CStr(I + 1)
            rData.Items.Add(RB)
            AddHandler RB.Click, AddressOf rDataD_Click
        Next
        ' Initial Value for Misc Color
        MiscColor(0) = Color.FromArgb(70, 100, 140)  ' Font Forecolor
        MiscColor(1) = Color.FromArgb(250, 190, 190) ' Header Backcolor
        MiscColor(2) = Color.FromArgb(250, 250, 185) ' Input Backcolor
        MiscColor(3) = Color.FromArgb(190, 190, 250) ' Header Grid Backcolor
        MiscColor(4) = Color.FromArgb(190, 190, 250) ' Periode Backcolor
        MiscColor(5) = Color.FromArgb(250, 100, 100) ' Group Backcolor
        MiscColor(6) = Color.FromArgb(225, 225, 100) ' Box Backcolor
        MiscColor(7) = Color.FromArgb(100, 100, 250) ' Box Forecolor
        MiscColor(8) = Color.FromArgb(155, 175, 205) ' Tooltip Boardercolor
        MiscColor(9) = Color.FromArgb(250, 100, 100) ' Chart Lower Limit Backcolor
        MiscColor(10) = Color.FromArgb(100, 100, 250) ' Chart Upper Limit Backcolor
        MiscColor(11) = Color.FromArgb(250, 100, 100) ' Chart Stratification Backcolor
        MiscColor(12) = Color.FromArgb(250, 100, 100)
        MiscColor(13) = Color.FromArgb(250, 100, 100)
        ' Read Misc Color
        mFunction.GetData(R, QSQL2("SELECT * FROM [Misc Color]"), True)
        If R.Rows.Count > 0 Then
            For I = 0 To R.Columns.Count - 1
                If Not IsDBNull(R.Rows(0).Item(I)) Then MiscColor(I) = Color.FromArgb(R.Rows(0).Item(I))
            Next
        End If
        R.Dispose()
    End Sub

    Sub NewDBA()
        ' Create New Database for MS Access
        dFileS.FileName = ""
        ' Both templates must exist before the save dialog appears. If either is missing, the
        ' method exits with FileName still empty.
        If Not File.Exists(ApPath & "Template.MDB") Or Not File.Exists(ApPath & "Template.XLSX") Then
            MsgBox("Can not find Template.MDB and / or Template.XLSX", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' ------------------------------------------------------------------
        If dFileS.ShowDialog() <> DialogResult.OK Then dFileS.FileName = ""
        If dFileS.FileName = "" Then Exit Sub
        DBFile = dFileS.FileName
        File.Copy(ApPath & "Template.MDB", DBFile)
        ' The spreadsheet template is copied next to the database, with its name built by
        ' replacing ".MDB" in any letter case. For example, C:\Data\Lake.mdb gives C:\Data\Lake
        ' Template File.XLSX. The last True lets it overwrite an existing spreadsheet.
        File.Copy(ApPath & "Template.XLSX", Replace(DBFile, ".MDB", " Template File.XLSX", , , CompareMethod.Text), True)
        SetDBA()
    End Sub

    Sub SetDBA()
        ' Set Database to MS Access
        Dim I As Integer
        ' DBType 0 marks MS Access. SetStatus uses it to pick the status label and the SQL syntax.
        DBType = 0
        ' Scans back to the last backslash (or the machine's separator, "/" under Mono) and keeps what
        ' follows as DBName, e.g. C:\Data\Lake.mdb gives Lake.mdb. With neither, DBName keeps its previous value.
        For I = Len(DBFile) To 1 Step -1
            If Mid(DBFile, I, 1) = "\" Or Mid(DBFile, I, 1) = Path.DirectorySeparatorChar Then
                DBName = Mid(DBFile, I + 1)
                Exit For
            End If
        Next
        ' The adapter starts with an empty select command and a Jet OLE DB connection string built
        ' from the full file path. Other code then sets its queries.
        DBA = New OleDbDataAdapter("", "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & DBFile)
        SetStatus()
    End Sub

    Sub SetStatus()
        ' ------------------------------------------------------------------
        ' Set Database Label & Menu
        ' ------------------------------------------------------------------
        ' Set Label & Menu
        lStatus.Text = "Active Database (" & {"MS Access", "MS SQL", "Oracle"}(DBType) & ") :  " & DBFile
        lStatus.SmallImage = rMenu.SmallImage
        ' Enable Menu
        rgProject.Enabled = True
        rgGoogle.Enabled = True
        rgData.Enabled = True
        rgGraph.Enabled = True
        rgStatistic.Enabled = True
        rgAnalysis.Enabled = True
        rgReport.Enabled = True
        ' Close All Child-Form
        Dim F As Form
        ' Every child except the background form is closed and disposed, so no open form keeps
        ' showing data from the previous database.
        For Each F In MdiChildren
            If F.Name <> "fBackGround" Then F.Close() : F.Dispose()
        Next
        Me.Text = "Surface Water Manager"
        ' Set Query Programmaticaly
        QFrom = IIf(DBType = 1, "", " FROM Project") & " WHERE 1 = 2"
        ' Access and SQL (DBType 0 or 1) get ") AS " and Oracle gets ") ". Likewise, Oracle gets "
        ' Length(" where the others get " Len(".
        QAS = IIf(DBType < 2, ") AS ", ") ")
        QLen = IIf(DBType < 2, " Len(", " Length(")
    End Sub

    Sub ShowForm(ByVal F As Form, Optional ByVal W As Boolean = True)
        ' Set Form
        Dim F1 As Form
        ' Other children are collapsed to height 0 rather than hidden or closed, so they stay open
        ' and can be found again by title.
        For Each F1 In MdiChildren
            If F1.Name <> "fBackGround" Then F1.Height = 0
        Next
        Me.Text = "Surface Water Manager - " & F.Text
        ' The form always takes the background form's height. W False keeps the form's own width.
        F.Height = fBackGround.Height
        If W Then F.Width = fBackGround.Width
        ' Show Form
        F.MdiParent = Me
        F.Show()
    End Sub

    Sub ShowFormActivationA()
        Dim F As New fActivationA
        ' The dialog gets the form's KeyA component, so activation acts on the same licence object
        ' the main form checks.
        F.KeyA = KeyA
        F.ShowDialog()
    End Sub

    Sub ShowFormActivationD()
        Dim F As New fActivationD
        F.KeyA = KeyA
        F.ShowDialog()
    End Sub

    Sub ShowFormBrowser(ByVal Text As String, ByVal URL As String)
        Dim F As fBrowser, FF As Form
        ' Search For Same Name Form
        For Each FF In MdiChildren
            If FF.Text = Text Then ShowForm(FF) : Exit Sub
        Next
        F = New fBrowser
        F.Text = Text
        F.URL = URL
        ShowForm(F)
    End Sub

    Sub ShowFormGoogle(ByVal Text As String)
        Dim F As fGoogle, FF As Form
        For Each FF In MdiChildren
            If FF.Text = Text Then ShowForm(FF) : Exit Sub
        Next
        F = New fGoogle
        F.Text = Text
        ShowForm(F)
    End Sub

    ''' <summary>
    ''' ReportM selects the title "Monthly" or "Yearly". The same title is used both to find an open
    ''' report and to name a new one, so a monthly and a yearly comparison report can be open
    ''' together.
    ''' </summary>
    Sub ShowFormReportC(ByVal ReportM As Boolean)
        ' Show Current Report C Screen or ReportM Screen
        Dim FF As Form
        Dim F As fReportC
        For Each FF In MdiChildren
            If FF.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Comparison)" Then ShowForm(FF) : Exit Sub
        Next
        F = New fReportC
        F.ReportM = ReportM
        F.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Comparison)"
        ShowForm(F)
    End Sub

    Sub ShowFormReportD(ByVal ReportM As Boolean)
        ' Show Current Report D Screen or ReportM Screen
        Dim FF As Form
        Dim F As fReportD
        For Each FF In MdiChildren
            If FF.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Distance Plot)" Then ShowForm(FF) : Exit Sub
        Next
        F = New fReportD
        F.ReportM = ReportM
        F.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Distance Plot)"
        ShowForm(F)
    End Sub

    ''' <summary>
    ''' Title is the button caption and becomes both part of the window title and the Tag. For
    ''' example, Flow with ReportM True gives "Monthly Report (Flow)" with Tag "Flow".
    ''' </summary>
    Sub ShowFormReportEF(ByVal Title As String, ByVal ReportM As Boolean)
        Dim FF As Form
        For Each FF In MdiChildren
            If FF.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (" & Title & ")" Then ShowForm(FF) : Exit Sub
        Next
        Dim F As New fReportEF
        F.ReportM = ReportM
        F.Tag = Title
        F.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (" & Title & ")"
        ShowForm(F)
    End Sub

    Sub ShowFormReportPZ(ByVal Title As String, ByVal ReportT As Byte)
        ' Show Current Report PZ Screen or ReportM Screen
        Dim FF As Form
        For Each FF In MdiChildren
            ' ReportT - 1 indexes the period names, so ReportT must be 1, 2 or 3.
            If FF.Text = {"Daily", "Monthly", "Yearly"}(ReportT - 1) & " Report (" & Title & ")" Then ShowForm(FF) : Exit Sub
        Next
        Dim F As New fReportPZ
        F.ReportT = ReportT
        F.Text = {"Daily", "Monthly", "Yearly"}(ReportT - 1) & " Report (" & Title & ")"
        ' Removing " Percentage" makes the daily captions match the plain parameter names used by
        ' the monthly and yearly buttons. For example, "Zooplankton Biomass Percentage" gives Tag
        ' "Zooplankton Biomass".
        F.Tag = Replace(Title, " Percentage", "")
        ShowForm(F)
    End Sub

    Sub ShowFormReportR(ByVal ReportM As Boolean)
        ' Show Current Report R Screen or ReportM Screen
        Dim FF As Form
        Dim F As fReportR
        For Each FF In MdiChildren
            If FF.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Range Plot)" Then ShowForm(FF) : Exit Sub
        Next
        F = New fReportR
        F.ReportM = ReportM
        F.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Range Plot)"
        ShowForm(F)
    End Sub

    Sub ShowFormReportS(ByVal ReportM As Boolean)
        ' Show Current Report S Screen or ReportM Screen
        Dim FF As Form
        Dim F As fReportS
        For Each FF In MdiChildren
            ' Search and creation use the same period-dependent title, so each period keeps at
            ' most one stratification report window.
            If FF.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Stratification)" Then ShowForm(FF) : Exit Sub
        Next
        F = New fReportS
        F.ReportM = ReportM
        F.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Stratification)"
        ShowForm(F)
    End Sub

    Sub ShowFormReportT(ByVal ReportM As Boolean)
        ' Show Current Report T Screen or ReportM Screen
        Dim FF As Form
        Dim F As fReportT
        For Each FF In MdiChildren
            ' As in the other ReportM helpers, a matching open trend report is shown again instead
            ' of a new fReportT being created.
            If FF.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Trend)" Then ShowForm(FF) : Exit Sub
        Next
        F = New fReportT
        F.ReportM = ReportM
        F.Text = IIf(ReportM, "Monthly", "Yearly") & " Report (Trend)"
        ShowForm(F)
    End Sub

End Class
