<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMain
    Inherits C1.Win.C1Ribbon.C1RibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMain))
        Dim LocalKey1 As Ekc.Comp.LocalKey = New Ekc.Comp.LocalKey
        Dim KeyValue1 As Ekc.Comp.KeyValue = New Ekc.Comp.KeyValue
        Dim MobileKey1 As Ekc.Comp.MobileKey = New Ekc.Comp.MobileKey
        Dim KeyValue2 As Ekc.Comp.KeyValue = New Ekc.Comp.KeyValue
        Dim NetworkKey1 As Ekc.Comp.NetworkKey = New Ekc.Comp.NetworkKey
        Dim KeyValue3 As Ekc.Comp.KeyValue = New Ekc.Comp.KeyValue
        Dim LocalKeyOptions1 As Ekc.Comp.LocalKeyOptions = New Ekc.Comp.LocalKeyOptions
        Dim NetworkKeyOptions1 As Ekc.Comp.NetworkKeyOptions = New Ekc.Comp.NetworkKeyOptions
        Me.sbStatus = New C1.Win.C1Ribbon.C1StatusBar
        Me.lStatus = New C1.Win.C1Ribbon.RibbonLabel
        Me.rProgressL1 = New C1.Win.C1Ribbon.RibbonLabel
        Me.rProgress = New C1.Win.C1Ribbon.RibbonProgressBar
        Me.rProgressL2 = New C1.Win.C1Ribbon.RibbonLabel
        Me.rMain = New C1.Win.C1Ribbon.C1Ribbon
        Me.rMenu = New C1.Win.C1Ribbon.RibbonApplicationMenu
        Me.rConfig = New C1.Win.C1Ribbon.RibbonConfigToolBar
        Me.rQAT = New C1.Win.C1Ribbon.RibbonQat
        Me.rtMain = New C1.Win.C1Ribbon.RibbonTab
        Me.rgDatabase = New C1.Win.C1Ribbon.RibbonGroup
        Me.rDatabaseN = New C1.Win.C1Ribbon.RibbonMenu
        Me.rDatabaseO = New C1.Win.C1Ribbon.RibbonMenu
        Me.rgProject = New C1.Win.C1Ribbon.RibbonGroup
        Me.rProjectP = New C1.Win.C1Ribbon.RibbonButton
        Me.rProjectS = New C1.Win.C1Ribbon.RibbonButton
        Me.rProjectPr = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator1 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rProjectT = New C1.Win.C1Ribbon.RibbonButton
        Me.rgGoogle = New C1.Win.C1Ribbon.RibbonGroup
        Me.rGoogleM = New C1.Win.C1Ribbon.RibbonButton
        Me.rGoogleS = New C1.Win.C1Ribbon.RibbonButton
        Me.rgData = New C1.Win.C1Ribbon.RibbonGroup
        Me.rData = New C1.Win.C1Ribbon.RibbonSplitButton
        Me.RibbonSeparator2 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rDataI = New C1.Win.C1Ribbon.RibbonMenu
        Me.rDataE = New C1.Win.C1Ribbon.RibbonButton
        Me.rgGraph = New C1.Win.C1Ribbon.RibbonGroup
        Me.rGraph = New C1.Win.C1Ribbon.RibbonMenu
        Me.rGraphCP = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator3 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rGraphCS = New C1.Win.C1Ribbon.RibbonButton
        Me.rgStatistic = New C1.Win.C1Ribbon.RibbonGroup
        Me.rStatistic = New C1.Win.C1Ribbon.RibbonMenu
        Me.RibbonSeparator4 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rStatisticH = New C1.Win.C1Ribbon.RibbonButton
        Me.rgAnalysis = New C1.Win.C1Ribbon.RibbonGroup
        Me.rAnalysis = New C1.Win.C1Ribbon.RibbonMenu
        Me.rtReport = New C1.Win.C1Ribbon.RibbonTab
        Me.rgReport = New C1.Win.C1Ribbon.RibbonGroup
        Me.rReportD = New C1.Win.C1Ribbon.RibbonMenu
        Me.rReportM = New C1.Win.C1Ribbon.RibbonMenu
        Me.rReportY = New C1.Win.C1Ribbon.RibbonMenu
        Me.RibbonSeparator5 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rReportA = New C1.Win.C1Ribbon.RibbonButton
        Me.rReportAT = New C1.Win.C1Ribbon.RibbonButton
        Me.rtHelp = New C1.Win.C1Ribbon.RibbonTab
        Me.rgHelp = New C1.Win.C1Ribbon.RibbonGroup
        Me.rHelpH = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator6 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rHelpA = New C1.Win.C1Ribbon.RibbonButton
        Me.rHelpE = New C1.Win.C1Ribbon.RibbonButton
        Me.rgActivation = New C1.Win.C1Ribbon.RibbonGroup
        Me.rActivationA = New C1.Win.C1Ribbon.RibbonButton
        Me.rActivationD = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator7 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rActivationP = New C1.Win.C1Ribbon.RibbonButton
        Me.rActivationU = New C1.Win.C1Ribbon.RibbonButton
        Me.RibbonSeparator8 = New C1.Win.C1Ribbon.RibbonSeparator
        Me.rActivationH = New C1.Win.C1Ribbon.RibbonButton
        Me.rActivationC = New C1.Win.C1Ribbon.RibbonButton
        Me.dFile = New System.Windows.Forms.OpenFileDialog
        Me.dFileS = New System.Windows.Forms.SaveFileDialog
        Me.lBackGround = New System.Windows.Forms.Label
        Me.KeyC = New Ekc.Comp.KeyConnection(Me.components)
        Me.KeyD = New Ekc.Comp.KeyDetection(Me.components)
        Me.KeyA = New Ekc.Comp.KeyActivation(Me.components)
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KeyD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbStatus
        '
        Me.sbStatus.LeftPaneItems.Add(Me.lStatus)
        Me.sbStatus.Name = "sbStatus"
        Me.sbStatus.RightPaneItems.Add(Me.rProgressL1)
        Me.sbStatus.RightPaneItems.Add(Me.rProgress)
        Me.sbStatus.RightPaneItems.Add(Me.rProgressL2)
        '
        'lStatus
        '
        Me.lStatus.Name = "lStatus"
        Me.lStatus.Text = "Active Database :  None"
        '
        'rProgressL1
        '
        Me.rProgressL1.Name = "rProgressL1"
        Me.rProgressL1.Text = " "
        Me.rProgressL1.Visible = False
        '
        'rProgress
        '
        Me.rProgress.Name = "rProgress"
        Me.rProgress.Visible = False
        '
        'rProgressL2
        '
        Me.rProgressL2.Name = "rProgressL2"
        Me.rProgressL2.Text = " "
        Me.rProgressL2.Visible = False
        '
        'rMain
        '
        Me.rMain.AllowMinimize = False
        Me.rMain.ApplicationMenuHolder = Me.rMenu
        Me.rMain.ConfigToolBarHolder = Me.rConfig
        Me.rMain.Name = "rMain"
        Me.rMain.QatHolder = Me.rQAT
        Me.rMain.Tabs.Add(Me.rtMain)
        Me.rMain.Tabs.Add(Me.rtReport)
        Me.rMain.Tabs.Add(Me.rtHelp)
        Me.rMain.ToolTipSettings.AutomaticDelay = 500
        Me.rMain.ToolTipSettings.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.rMain.ToolTipSettings.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rMain.ToolTipSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        '
        'rMenu
        '
        Me.rMenu.Name = "rMenu"
        Me.rMenu.SmallImage = CType(resources.GetObject("rMenu.SmallImage"), System.Drawing.Image)
        '
        'rConfig
        '
        Me.rConfig.Name = "rConfig"
        '
        'rQAT
        '
        Me.rQAT.Name = "rQAT"
        Me.rQAT.Visible = False
        '
        'rtMain
        '
        Me.rtMain.Groups.Add(Me.rgDatabase)
        Me.rtMain.Groups.Add(Me.rgProject)
        Me.rtMain.Groups.Add(Me.rgGoogle)
        Me.rtMain.Groups.Add(Me.rgData)
        Me.rtMain.Groups.Add(Me.rgGraph)
        Me.rtMain.Groups.Add(Me.rgStatistic)
        Me.rtMain.Groups.Add(Me.rgAnalysis)
        Me.rtMain.Name = "rtMain"
        Me.rtMain.Text = "Main"
        '
        'rgDatabase
        '
        Me.rgDatabase.Items.Add(Me.rDatabaseN)
        Me.rgDatabase.Items.Add(Me.rDatabaseO)
        Me.rgDatabase.Name = "rgDatabase"
        Me.rgDatabase.Text = "Database"
        '
        'rDatabaseN
        '
        Me.rDatabaseN.LargeImage = CType(resources.GetObject("rDatabaseN.LargeImage"), System.Drawing.Image)
        Me.rDatabaseN.Name = "rDatabaseN"
        Me.rDatabaseN.SmallImage = CType(resources.GetObject("rDatabaseN.SmallImage"), System.Drawing.Image)
        Me.rDatabaseN.Text = "New"
        Me.rDatabaseN.ToolTip = "Create new database"
        '
        'rDatabaseO
        '
        Me.rDatabaseO.LargeImage = CType(resources.GetObject("rDatabaseO.LargeImage"), System.Drawing.Image)
        Me.rDatabaseO.Name = "rDatabaseO"
        Me.rDatabaseO.SmallImage = CType(resources.GetObject("rDatabaseO.SmallImage"), System.Drawing.Image)
        Me.rDatabaseO.Text = "Open"
        Me.rDatabaseO.ToolTip = "Open existing database"
        '
        'rgProject
        '
        Me.rgProject.Enabled = False
        Me.rgProject.Items.Add(Me.rProjectP)
        Me.rgProject.Items.Add(Me.rProjectS)
        Me.rgProject.Items.Add(Me.rProjectPr)
        Me.rgProject.Items.Add(Me.RibbonSeparator1)
        Me.rgProject.Items.Add(Me.rProjectT)
        Me.rgProject.Name = "rgProject"
        Me.rgProject.Text = "Project"
        '
        'rProjectP
        '
        Me.rProjectP.LargeImage = CType(resources.GetObject("rProjectP.LargeImage"), System.Drawing.Image)
        Me.rProjectP.Name = "rProjectP"
        Me.rProjectP.Text = "Projects"
        Me.rProjectP.ToolTip = "Define projects & descriptions"
        '
        'rProjectS
        '
        Me.rProjectS.LargeImage = CType(resources.GetObject("rProjectS.LargeImage"), System.Drawing.Image)
        Me.rProjectS.Name = "rProjectS"
        Me.rProjectS.Text = "Stations"
        Me.rProjectS.ToolTip = "Define stations & locations"
        '
        'rProjectPr
        '
        Me.rProjectPr.LargeImage = CType(resources.GetObject("rProjectPr.LargeImage"), System.Drawing.Image)
        Me.rProjectPr.Name = "rProjectPr"
        Me.rProjectPr.Text = "Parameters"
        Me.rProjectPr.ToolTip = "Define data structure for this database.<br>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You may need to re-generate template" & _
            " after making change."
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.Name = "RibbonSeparator1"
        '
        'rProjectT
        '
        Me.rProjectT.LargeImage = CType(resources.GetObject("rProjectT.LargeImage"), System.Drawing.Image)
        Me.rProjectT.Name = "rProjectT"
        Me.rProjectT.SmallImage = CType(resources.GetObject("rProjectT.SmallImage"), System.Drawing.Image)
        Me.rProjectT.Text = "Template"
        Me.rProjectT.ToolTip = resources.GetString("rProjectT.ToolTip")
        '
        'rgGoogle
        '
        Me.rgGoogle.Enabled = False
        Me.rgGoogle.Items.Add(Me.rGoogleM)
        Me.rgGoogle.Items.Add(Me.rGoogleS)
        Me.rgGoogle.Name = "rgGoogle"
        Me.rgGoogle.Text = "Google Earth"
        '
        'rGoogleM
        '
        Me.rGoogleM.LargeImage = CType(resources.GetObject("rGoogleM.LargeImage"), System.Drawing.Image)
        Me.rGoogleM.Name = "rGoogleM"
        Me.rGoogleM.Text = "View Map"
        Me.rGoogleM.ToolTip = "View stations on map"
        '
        'rGoogleS
        '
        Me.rGoogleS.LargeImage = CType(resources.GetObject("rGoogleS.LargeImage"), System.Drawing.Image)
        Me.rGoogleS.Name = "rGoogleS"
        Me.rGoogleS.Text = "View Satellite"
        Me.rGoogleS.ToolTip = "View stations from satellite"
        '
        'rgData
        '
        Me.rgData.Enabled = False
        Me.rgData.Items.Add(Me.rData)
        Me.rgData.Items.Add(Me.RibbonSeparator2)
        Me.rgData.Items.Add(Me.rDataI)
        Me.rgData.Items.Add(Me.rDataE)
        Me.rgData.Name = "rgData"
        Me.rgData.Text = "Data"
        '
        'rData
        '
        Me.rData.LargeImage = CType(resources.GetObject("rData.LargeImage"), System.Drawing.Image)
        Me.rData.Name = "rData"
        Me.rData.SmallImage = CType(resources.GetObject("rData.SmallImage"), System.Drawing.Image)
        Me.rData.Text = "Data"
        Me.rData.ToolTip = "View data of all or specific category"
        '
        'RibbonSeparator2
        '
        Me.RibbonSeparator2.Name = "RibbonSeparator2"
        '
        'rDataI
        '
        Me.rDataI.LargeImage = CType(resources.GetObject("rDataI.LargeImage"), System.Drawing.Image)
        Me.rDataI.Name = "rDataI"
        Me.rDataI.SmallImage = CType(resources.GetObject("rDataI.SmallImage"), System.Drawing.Image)
        Me.rDataI.Text = "Import"
        Me.rDataI.ToolTip = "Import data from MS Excel template"
        '
        'rDataE
        '
        Me.rDataE.LargeImage = CType(resources.GetObject("rDataE.LargeImage"), System.Drawing.Image)
        Me.rDataE.Name = "rDataE"
        Me.rDataE.SmallImage = CType(resources.GetObject("rDataE.SmallImage"), System.Drawing.Image)
        Me.rDataE.Text = "Export"
        Me.rDataE.ToolTip = "Export data to MS Excel template"
        '
        'rgGraph
        '
        Me.rgGraph.Enabled = False
        Me.rgGraph.Items.Add(Me.rGraph)
        Me.rgGraph.Items.Add(Me.rGraphCP)
        Me.rgGraph.Items.Add(Me.RibbonSeparator3)
        Me.rgGraph.Items.Add(Me.rGraphCS)
        Me.rgGraph.Name = "rgGraph"
        Me.rgGraph.Text = "Graph"
        '
        'rGraph
        '
        Me.rGraph.LargeImage = CType(resources.GetObject("rGraph.LargeImage"), System.Drawing.Image)
        Me.rGraph.Name = "rGraph"
        Me.rGraph.SmallImage = CType(resources.GetObject("rGraph.SmallImage"), System.Drawing.Image)
        Me.rGraph.Text = "Graph"
        Me.rGraph.ToolTip = "View various graph"
        '
        'rGraphCP
        '
        Me.rGraphCP.LargeImage = CType(resources.GetObject("rGraphCP.LargeImage"), System.Drawing.Image)
        Me.rGraphCP.Name = "rGraphCP"
        Me.rGraphCP.SmallImage = CType(resources.GetObject("rGraphCP.SmallImage"), System.Drawing.Image)
        Me.rGraphCP.Text = "Color Profile"
        Me.rGraphCP.ToolTip = "Define default color for graphs"
        '
        'RibbonSeparator3
        '
        Me.RibbonSeparator3.Name = "RibbonSeparator3"
        '
        'rGraphCS
        '
        Me.rGraphCS.LargeImage = CType(resources.GetObject("rGraphCS.LargeImage"), System.Drawing.Image)
        Me.rGraphCS.Name = "rGraphCS"
        Me.rGraphCS.Text = "Calculate Stratification"
        Me.rGraphCS.ToolTip = "Calculate depth-based water layers based on Field - Temperature data"
        '
        'rgStatistic
        '
        Me.rgStatistic.Enabled = False
        Me.rgStatistic.Items.Add(Me.rStatistic)
        Me.rgStatistic.Items.Add(Me.RibbonSeparator4)
        Me.rgStatistic.Items.Add(Me.rStatisticH)
        Me.rgStatistic.Name = "rgStatistic"
        Me.rgStatistic.Text = "Statistic"
        '
        'rStatistic
        '
        Me.rStatistic.LargeImage = CType(resources.GetObject("rStatistic.LargeImage"), System.Drawing.Image)
        Me.rStatistic.Name = "rStatistic"
        Me.rStatistic.SmallImage = CType(resources.GetObject("rStatistic.SmallImage"), System.Drawing.Image)
        Me.rStatistic.Text = "Statistic"
        Me.rStatistic.ToolTip = "View various statistic"
        '
        'RibbonSeparator4
        '
        Me.RibbonSeparator4.Name = "RibbonSeparator4"
        '
        'rStatisticH
        '
        Me.rStatisticH.LargeImage = CType(resources.GetObject("rStatisticH.LargeImage"), System.Drawing.Image)
        Me.rStatisticH.Name = "rStatisticH"
        Me.rStatisticH.Text = "Histogram"
        Me.rStatisticH.ToolTip = "View histogram"
        '
        'rgAnalysis
        '
        Me.rgAnalysis.Enabled = False
        Me.rgAnalysis.Items.Add(Me.rAnalysis)
        Me.rgAnalysis.Name = "rgAnalysis"
        Me.rgAnalysis.Text = "Analysis"
        '
        'rAnalysis
        '
        Me.rAnalysis.LargeImage = CType(resources.GetObject("rAnalysis.LargeImage"), System.Drawing.Image)
        Me.rAnalysis.Name = "rAnalysis"
        Me.rAnalysis.SmallImage = CType(resources.GetObject("rAnalysis.SmallImage"), System.Drawing.Image)
        Me.rAnalysis.Text = "Analysis"
        Me.rAnalysis.ToolTip = "View various analysis"
        '
        'rtReport
        '
        Me.rtReport.Groups.Add(Me.rgReport)
        Me.rtReport.Name = "rtReport"
        Me.rtReport.Text = "Report"
        '
        'rgReport
        '
        Me.rgReport.Enabled = False
        Me.rgReport.Items.Add(Me.rReportD)
        Me.rgReport.Items.Add(Me.rReportM)
        Me.rgReport.Items.Add(Me.rReportY)
        Me.rgReport.Items.Add(Me.RibbonSeparator5)
        Me.rgReport.Items.Add(Me.rReportA)
        Me.rgReport.Items.Add(Me.rReportAT)
        Me.rgReport.Name = "rgReport"
        Me.rgReport.Text = "Report"
        '
        'rReportD
        '
        Me.rReportD.LargeImage = CType(resources.GetObject("rReportD.LargeImage"), System.Drawing.Image)
        Me.rReportD.Name = "rReportD"
        Me.rReportD.SmallImage = CType(resources.GetObject("rReportD.SmallImage"), System.Drawing.Image)
        Me.rReportD.Text = "Daily"
        Me.rReportD.ToolTip = "View daily report"
        '
        'rReportM
        '
        Me.rReportM.LargeImage = CType(resources.GetObject("rReportM.LargeImage"), System.Drawing.Image)
        Me.rReportM.Name = "rReportM"
        Me.rReportM.SmallImage = CType(resources.GetObject("rReportM.SmallImage"), System.Drawing.Image)
        Me.rReportM.Text = "Monthly"
        Me.rReportM.ToolTip = "View monthly report"
        '
        'rReportY
        '
        Me.rReportY.LargeImage = CType(resources.GetObject("rReportY.LargeImage"), System.Drawing.Image)
        Me.rReportY.Name = "rReportY"
        Me.rReportY.SmallImage = CType(resources.GetObject("rReportY.SmallImage"), System.Drawing.Image)
        Me.rReportY.Text = "Yearly"
        Me.rReportY.ToolTip = "View yearly report"
        '
        'RibbonSeparator5
        '
        Me.RibbonSeparator5.Name = "RibbonSeparator5"
        '
        'rReportA
        '
        Me.rReportA.LargeImage = CType(resources.GetObject("rReportA.LargeImage"), System.Drawing.Image)
        Me.rReportA.Name = "rReportA"
        Me.rReportA.SmallImage = CType(resources.GetObject("rReportA.SmallImage"), System.Drawing.Image)
        Me.rReportA.Text = "All Graphs"
        Me.rReportA.ToolTip = "View all graphs report"
        '
        'rReportAT
        '
        Me.rReportAT.LargeImage = CType(resources.GetObject("rReportAT.LargeImage"), System.Drawing.Image)
        Me.rReportAT.Name = "rReportAT"
        Me.rReportAT.SmallImage = CType(resources.GetObject("rReportAT.SmallImage"), System.Drawing.Image)
        Me.rReportAT.Text = "All Parameters Trend"
        Me.rReportAT.ToolTip = "View all parameters trend report"
        '
        'rtHelp
        '
        Me.rtHelp.Groups.Add(Me.rgHelp)
        Me.rtHelp.Groups.Add(Me.rgActivation)
        Me.rtHelp.Name = "rtHelp"
        Me.rtHelp.Text = "Help"
        '
        'rgHelp
        '
        Me.rgHelp.Items.Add(Me.rHelpH)
        Me.rgHelp.Items.Add(Me.RibbonSeparator6)
        Me.rgHelp.Items.Add(Me.rHelpA)
        Me.rgHelp.Items.Add(Me.rHelpE)
        Me.rgHelp.Name = "rgHelp"
        Me.rgHelp.Text = "Help"
        '
        'rHelpH
        '
        Me.rHelpH.LargeImage = CType(resources.GetObject("rHelpH.LargeImage"), System.Drawing.Image)
        Me.rHelpH.Name = "rHelpH"
        Me.rHelpH.SmallImage = CType(resources.GetObject("rHelpH.SmallImage"), System.Drawing.Image)
        Me.rHelpH.Text = "Help"
        Me.rHelpH.ToolTip = "View help"
        '
        'RibbonSeparator6
        '
        Me.RibbonSeparator6.Name = "RibbonSeparator6"
        '
        'rHelpA
        '
        Me.rHelpA.LargeImage = CType(resources.GetObject("rHelpA.LargeImage"), System.Drawing.Image)
        Me.rHelpA.Name = "rHelpA"
        Me.rHelpA.SmallImage = CType(resources.GetObject("rHelpA.SmallImage"), System.Drawing.Image)
        Me.rHelpA.Text = "About"
        Me.rHelpA.ToolTip = "About this software"
        '
        'rHelpE
        '
        Me.rHelpE.LargeImage = CType(resources.GetObject("rHelpE.LargeImage"), System.Drawing.Image)
        Me.rHelpE.Name = "rHelpE"
        Me.rHelpE.SmallImage = CType(resources.GetObject("rHelpE.SmallImage"), System.Drawing.Image)
        Me.rHelpE.Text = "EULA"
        Me.rHelpE.ToolTip = "View End User License Agreement"
        '
        'rgActivation
        '
        Me.rgActivation.Items.Add(Me.rActivationA)
        Me.rgActivation.Items.Add(Me.rActivationD)
        Me.rgActivation.Items.Add(Me.RibbonSeparator7)
        Me.rgActivation.Items.Add(Me.rActivationP)
        Me.rgActivation.Items.Add(Me.rActivationU)
        Me.rgActivation.Items.Add(Me.RibbonSeparator8)
        Me.rgActivation.Items.Add(Me.rActivationH)
        Me.rgActivation.Items.Add(Me.rActivationC)
        Me.rgActivation.Name = "rgActivation"
        Me.rgActivation.Text = "Activation"
        '
        'rActivationA
        '
        Me.rActivationA.LargeImage = CType(resources.GetObject("rActivationA.LargeImage"), System.Drawing.Image)
        Me.rActivationA.Name = "rActivationA"
        Me.rActivationA.SmallImage = CType(resources.GetObject("rActivationA.SmallImage"), System.Drawing.Image)
        Me.rActivationA.Text = "Activation"
        Me.rActivationA.ToolTip = "Activate this software"
        '
        'rActivationD
        '
        Me.rActivationD.LargeImage = CType(resources.GetObject("rActivationD.LargeImage"), System.Drawing.Image)
        Me.rActivationD.Name = "rActivationD"
        Me.rActivationD.SmallImage = CType(resources.GetObject("rActivationD.SmallImage"), System.Drawing.Image)
        Me.rActivationD.Text = "Deactivation"
        Me.rActivationD.ToolTip = "Deactivate this software"
        '
        'RibbonSeparator7
        '
        Me.RibbonSeparator7.Name = "RibbonSeparator7"
        '
        'rActivationP
        '
        Me.rActivationP.LargeImage = CType(resources.GetObject("rActivationP.LargeImage"), System.Drawing.Image)
        Me.rActivationP.Name = "rActivationP"
        Me.rActivationP.SmallImage = CType(resources.GetObject("rActivationP.SmallImage"), System.Drawing.Image)
        Me.rActivationP.Text = "Purchase"
        Me.rActivationP.ToolTip = "Purchase this software"
        '
        'rActivationU
        '
        Me.rActivationU.LargeImage = CType(resources.GetObject("rActivationU.LargeImage"), System.Drawing.Image)
        Me.rActivationU.Name = "rActivationU"
        Me.rActivationU.SmallImage = CType(resources.GetObject("rActivationU.SmallImage"), System.Drawing.Image)
        Me.rActivationU.Text = "Update"
        Me.rActivationU.ToolTip = "Check for update"
        '
        'RibbonSeparator8
        '
        Me.RibbonSeparator8.Name = "RibbonSeparator8"
        '
        'rActivationH
        '
        Me.rActivationH.LargeImage = CType(resources.GetObject("rActivationH.LargeImage"), System.Drawing.Image)
        Me.rActivationH.Name = "rActivationH"
        Me.rActivationH.SmallImage = CType(resources.GetObject("rActivationH.SmallImage"), System.Drawing.Image)
        Me.rActivationH.Text = "Home Page"
        Me.rActivationH.ToolTip = "Visit www.product-site.example"
        '
        'rActivationC
        '
        Me.rActivationC.LargeImage = CType(resources.GetObject("rActivationC.LargeImage"), System.Drawing.Image)
        Me.rActivationC.Name = "rActivationC"
        Me.rActivationC.SmallImage = CType(resources.GetObject("rActivationC.SmallImage"), System.Drawing.Image)
        Me.rActivationC.Text = "Contact"
        Me.rActivationC.ToolTip = "Contact surface water manager team"
        '
        'dFile
        '
        Me.dFile.Filter = "MS Access Database Files (*.mdb)|*.MDB"
        Me.dFile.Title = "Open Existing Database"
        '
        'dFileS
        '
        Me.dFileS.Filter = "MS Access Database Files (*.mdb)|*.MDB"
        Me.dFileS.OverwritePrompt = False
        Me.dFileS.Title = "Create New Database"
        '
        'lBackGround
        '
        Me.lBackGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lBackGround.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lBackGround.Location = New System.Drawing.Point(0, 152)
        Me.lBackGround.Name = "lBackGround"
        Me.lBackGround.Size = New System.Drawing.Size(937, 319)
        Me.lBackGround.TabIndex = 2
        '
        'KeyC
        '
        Me.KeyC.AppPath = ""
        LocalKey1.AgentStartup = Ekc.Comp.TAgentStartup.Automatic
        LocalKey1.InitLicenseKey = "YOUR_INIT_LICENSE_KEY"
        LocalKey1.KeyID = CType(0, UInteger)
        LocalKey1.KeyIDEx1 = CType(0, UInteger)
        LocalKey1.KeyLocation = Ekc.Comp.TKeyLocation.Standard
        KeyValue1.Key01 = CType(0, UShort)
        KeyValue1.Key02 = CType(0, UShort)
        KeyValue1.Key03 = CType(0, UShort)
        KeyValue1.Key04 = CType(0, UShort)
        KeyValue1.Key05 = CType(0, UShort)
        KeyValue1.Key06 = CType(0, UShort)
        KeyValue1.Key07 = CType(0, UShort)
        KeyValue1.Key08 = CType(0, UShort)
        KeyValue1.Key09 = CType(0, UShort)
        KeyValue1.Key10 = CType(0, UShort)
        KeyValue1.KeyValueCode = "YOUR_KEY_VALUE_CODE"
        KeyValue1.KeyValueIndex = CType(0, Long)
        KeyValue1.Value01 = CType(0, UShort)
        KeyValue1.Value02 = CType(0, UShort)
        KeyValue1.Value03 = CType(0, UShort)
        KeyValue1.Value04 = CType(0, UShort)
        KeyValue1.Value05 = CType(0, UShort)
        KeyValue1.Value06 = CType(0, UShort)
        KeyValue1.Value07 = CType(0, UShort)
        KeyValue1.Value08 = CType(0, UShort)
        KeyValue1.Value09 = CType(0, UShort)
        KeyValue1.Value10 = CType(0, UShort)
        LocalKey1.KeyValue = KeyValue1
        LocalKey1.ModuleID = 0
        LocalKey1.ProgramID = 0
        LocalKey1.RegIDFormat = Ekc.Comp.TRegIDFormat.Standard
        Me.KeyC.LocalKey = LocalKey1
        MobileKey1.AgentStartup = Ekc.Comp.TAgentStartup.None
        MobileKey1.InitLicenseKey = ""
        MobileKey1.KeyID = CType(0, UInteger)
        MobileKey1.KeyIDEx1 = CType(0, UInteger)
        KeyValue2.Key01 = CType(0, UShort)
        KeyValue2.Key02 = CType(0, UShort)
        KeyValue2.Key03 = CType(0, UShort)
        KeyValue2.Key04 = CType(0, UShort)
        KeyValue2.Key05 = CType(0, UShort)
        KeyValue2.Key06 = CType(0, UShort)
        KeyValue2.Key07 = CType(0, UShort)
        KeyValue2.Key08 = CType(0, UShort)
        KeyValue2.Key09 = CType(0, UShort)
        KeyValue2.Key10 = CType(0, UShort)
        KeyValue2.KeyValueCode = ""
        KeyValue2.KeyValueIndex = CType(0, Long)
        KeyValue2.Value01 = CType(0, UShort)
        KeyValue2.Value02 = CType(0, UShort)
        KeyValue2.Value03 = CType(0, UShort)
        KeyValue2.Value04 = CType(0, UShort)
        KeyValue2.Value05 = CType(0, UShort)
        KeyValue2.Value06 = CType(0, UShort)
        KeyValue2.Value07 = CType(0, UShort)
        KeyValue2.Value08 = CType(0, UShort)
        KeyValue2.Value09 = CType(0, UShort)
        KeyValue2.Value10 = CType(0, UShort)
        MobileKey1.KeyValue = KeyValue2
        MobileKey1.ModuleID = 0
        MobileKey1.ProgramID = 0
        Me.KeyC.MobileKey = MobileKey1
        NetworkKey1.AgentStartup = Ekc.Comp.TAgentStartup.None
        NetworkKey1.ConfigurationFile = ""
        NetworkKey1.InitLicenseKey = ""
        NetworkKey1.KeyID = CType(0, UInteger)
        NetworkKey1.KeyIDEx1 = CType(0, UInteger)
        NetworkKey1.KeyLocation = Ekc.Comp.TKeyLocation.Standard
        KeyValue3.Key01 = CType(0, UShort)
        KeyValue3.Key02 = CType(0, UShort)
        KeyValue3.Key03 = CType(0, UShort)
        KeyValue3.Key04 = CType(0, UShort)
        KeyValue3.Key05 = CType(0, UShort)
        KeyValue3.Key06 = CType(0, UShort)
        KeyValue3.Key07 = CType(0, UShort)
        KeyValue3.Key08 = CType(0, UShort)
        KeyValue3.Key09 = CType(0, UShort)
        KeyValue3.Key10 = CType(0, UShort)
        KeyValue3.KeyValueCode = ""
        KeyValue3.KeyValueIndex = CType(0, Long)
        KeyValue3.Value01 = CType(0, UShort)
        KeyValue3.Value02 = CType(0, UShort)
        KeyValue3.Value03 = CType(0, UShort)
        KeyValue3.Value04 = CType(0, UShort)
        KeyValue3.Value05 = CType(0, UShort)
        KeyValue3.Value06 = CType(0, UShort)
        KeyValue3.Value07 = CType(0, UShort)
        KeyValue3.Value08 = CType(0, UShort)
        KeyValue3.Value09 = CType(0, UShort)
        KeyValue3.Value10 = CType(0, UShort)
        NetworkKey1.KeyValue = KeyValue3
        NetworkKey1.ModuleID = 0
        NetworkKey1.ProgramID = 0
        NetworkKey1.RegIDFormat = Ekc.Comp.TRegIDFormat.Standard
        NetworkKey1.ServerAddress = ""
        NetworkKey1.ServerAddress2 = ""
        NetworkKey1.ServerAddress3 = ""
        NetworkKey1.ServerAddress4 = ""
        NetworkKey1.ServerHost = ""
        NetworkKey1.ServerHost2 = ""
        NetworkKey1.ServerHost3 = ""
        NetworkKey1.ServerHost4 = ""
        NetworkKey1.ServerPort = 0
        NetworkKey1.ServerPort2 = 0
        NetworkKey1.ServerPort3 = 0
        NetworkKey1.ServerPort4 = 0
        NetworkKey1.TimeOut = 60000
        Me.KeyC.NetworkKey = NetworkKey1
        '
        'KeyD
        '
        Me.KeyD.Active = True
        Me.KeyD.ApplicationName = ""
        Me.KeyD.AutoValidation = False
        Me.KeyD.DetectionMethod = Ekc.Comp.TDetectionMethod.Normal
        Me.KeyD.KeyConnection = Me.KeyC
        LocalKeyOptions1.BackgroundInterval = CType(0, UInteger)
        LocalKeyOptions1.EvaluationReminderInterval = 0
        LocalKeyOptions1.EvaluationReminderIntervalUnit = Ekc.Comp.TEvaluationReminderIntervalUnit.Days
        LocalKeyOptions1.TerminalServiceRestriction = Ekc.Comp.TTerminalServiceRestriction.NoRestriction
        Me.KeyD.LocalKeyOptions = LocalKeyOptions1
        Me.KeyD.ModuleName = ""
        NetworkKeyOptions1.BackgroundInterval = CType(20, UInteger)
        NetworkKeyOptions1.ServerBackgroundInterval = CType(10, UInteger)
        NetworkKeyOptions1.TerminalServiceRestriction = Ekc.Comp.TTerminalServiceRestriction.Restricted
        Me.KeyD.NetworkKeyOptions = NetworkKeyOptions1
        Me.KeyD.UpdateExecCount = True
        Me.KeyD.ValidationWebServiceURL = ""
        '
        'KeyA
        '
        Me.KeyA.ActivationWebServiceURL = "http://product-site.example/service.asmx"
        Me.KeyA.ActiveKeyType = Ekc.Comp.TActiveKeyType.LocalKey
        Me.KeyA.KeyConnection = Me.KeyC
        '
        'fMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 494)
        Me.Controls.Add(Me.lBackGround)
        Me.Controls.Add(Me.rMain)
        Me.Controls.Add(Me.sbStatus)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "fMain"
        Me.Text = "Surface Water Manager"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KeyD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sbStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents rMain As C1.Win.C1Ribbon.C1Ribbon
    Friend WithEvents rMenu As C1.Win.C1Ribbon.RibbonApplicationMenu
    Friend WithEvents rConfig As C1.Win.C1Ribbon.RibbonConfigToolBar
    Friend WithEvents rQAT As C1.Win.C1Ribbon.RibbonQat
    Friend WithEvents rtMain As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rgDatabase As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rDatabaseN As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents rgProject As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rgData As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rgGraph As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rgGoogle As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rgStatistic As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rgAnalysis As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rProjectP As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rProjectS As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rProjectPr As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator1 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rProjectT As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rGoogleM As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rGoogleS As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator2 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rDataI As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents rGraph As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents RibbonSeparator3 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rGraphCS As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rStatistic As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents RibbonSeparator4 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rStatisticH As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rAnalysis As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents lStatus As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgressL1 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgress As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents rProgressL2 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents dFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dFileS As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lBackGround As System.Windows.Forms.Label
    Friend WithEvents rDataE As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents KeyC As Ekc.Comp.KeyConnection
    Friend WithEvents KeyD As Ekc.Comp.KeyDetection
    Friend WithEvents KeyA As Ekc.Comp.KeyActivation
    Friend WithEvents rtReport As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rgReport As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rReportD As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents rReportM As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents rReportY As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents RibbonSeparator5 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rReportA As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rtHelp As C1.Win.C1Ribbon.RibbonTab
    Friend WithEvents rgHelp As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rHelpH As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rHelpA As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rgActivation As C1.Win.C1Ribbon.RibbonGroup
    Friend WithEvents rActivationA As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rActivationH As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rActivationC As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rHelpE As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator6 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rActivationP As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rData As C1.Win.C1Ribbon.RibbonSplitButton
    Friend WithEvents RibbonSeparator8 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rActivationD As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator7 As C1.Win.C1Ribbon.RibbonSeparator
    Friend WithEvents rActivationU As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rDatabaseO As C1.Win.C1Ribbon.RibbonMenu
    Friend WithEvents rGraphCP As C1.Win.C1Ribbon.RibbonButton
    Friend WithEvents rReportAT As C1.Win.C1Ribbon.RibbonButton
End Class
