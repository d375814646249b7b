' Binds the worksheet tab picked in lsTab to the grid, reading worksheet names from an Excel
' workbook to fill that list. Each tab's DataTable lives in DT at the same index as its name in T,
' and its columns get widths, locks and dropdowns by column name and tab type. Project, station
' and category lookup tables, with the next free project and station IDs, are loaded by separate
' routines. Option Compare Text makes every string comparison here ignore case, including tab and
' column name matches.
Option Compare Text

Imports System.Globalization
Imports System.Threading

Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the selected tab's table, shows it and configures the grid. It does nothing when no
    ''' name in T matches the selection.
    ''' </summary>
    Private Sub lsTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsTab.SelectedIndexChanged
        Dim AddChart As Boolean
        bSetPS.Visible = False
        bSetPr.Visible = False
        ' Scans T(0) to T(IT), and the Exit For at the end stops after the first match.
        For I = 0 To IT
            If lsTab.SelectedItem = T(I) Then
                Tab = T(I)
                gData.DataSource = DT(I)
                ' A first pass sets AddChart when the table has a Station Name column. The locking
                ' and dropdown rules below depend on it.
                For I3 = 0 To gData.Columns.Count - 1
                    If gData.Columns(I3).DataField = "Station Name" Then
                        AddChart = True
                        Exit For
                    End If
                Next
                For I3 = 0 To gData.Columns.Count - 1
                    Dim C As String = gData.Columns(I3).DataField
                    With gData.Splits(0).DisplayColumns(I3)
                        .HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                        .ColumnDivider.Color = Color.FromArgb(255, 155, 175, 205)
                        ' The ID column stays bound but hidden.
                        .Visible = (C <> "ID")
                        ' Import Error is always read-only. On tabs other than Station and
                        ' Vertical Import that have a Station Name column, Project Name is locked,
                        ' and on Vertical Import, Category is locked.
                        .Locked = (C = "Import Error") Or (((Tab <> "Station") And (Tab <> "Vertical Import")) And (C = "Project Name") And AddChart) Or ((Tab = "Vertical Import") And (C = "Category"))
                        Select Case C
                            Case "Import Error"
                                .Width = 200
                            Case "Project Name"
                                ' Project Name gets 200 wide on the Project tab and 150 elsewhere.
                                .Width = IIf(T(I) = "Project", 200, 150)
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
                            Case "Surface Water Name"
                                .Width = 200
                            Case "Project Description"
                                .Width = 250
                            Case "Station Name"
                                .Width = IIf(T(I) = "Station", 150, 100)
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
                            Case "Group"
                                .Width = 150
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
                            Case "Distance"
                                .Width = 50
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far
                            Case "Date"
                                .Width = 80
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.General
                            Case "From Depth", "To Depth"
                                .Width = 40
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                            Case "Category", "Parameter"
                                .Width = 150
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.General
                            Case Else
                                .Width = 75
                                .Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far
                        End Select
                    End With
                Next I3
                ' Clears dropdowns left over from the previously shown tab before assigning the
                ' ones this tab needs.
                gData.Columns(1).DropDown = Nothing
                gData.Columns(2).DropDown = Nothing
                If gData.Columns.Count > 7 Then gData.Columns(7).DropDown = Nothing
                Select Case Tab
                    Case "Project"
                    Case "Station"
                        gData.Columns(1).DropDown = gDataP
                    Case "Vertical Import"
                        gData.Columns(1).DropDown = gDataP
                        gData.Columns(2).DropDown = gDataS
                        gData.Columns(7).DropDown = gDataCP
                        ' Translate makes the column show the category Name in place of its stored
                        ' ID. The first item maps 0 to blank text.
                        gData.Columns(6).ValueItems.Translate = True
                        gData.Columns(6).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(CStr(0), ""))
                        For I2 = 0 To DTC.Rows.Count - 1
                            gData.Columns(6).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(CStr(DTC.Rows(I2).Item("ID")), DTC.Rows(I2).Item("Name")))
                        Next I2
                    Case Else
                        ' Tabs with a Station Name column show project names by translating IDs
                        ' from DTP, and pick stations from gDataS. Other tabs choose the project
                        ' from gDataP.
                        If AddChart Then
                            gData.Columns(2).DropDown = gDataS
                            gData.Columns(1).ValueItems.Translate = True
                            gData.Columns(1).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(CStr(0), ""))
                            For I2 = 0 To DTP.Rows.Count - 1
                                gData.Columns(1).ValueItems.Values.Add(New C1.Win.C1TrueDBGrid.ValueItem(CStr(DTP.Rows(I2).Item("ID")), DTP.Rows(I2).Item("Name")))
                            Next I2
                        Else
                            gData.Columns(1).DropDown = gDataP
                        End If
                End Select
                lData.Text = "Data :  " + Tab
                ' The button reads "Set Project" on the Station tab or when there is no Station
                ' Name column, otherwise "Set Station".
                bSetPS.Text = "Set " & IIf((Tab = "Station") Or Not AddChart, "Project", "Station")
                bSetPS.Visible = (Tab <> "Project")
                bSetPr.Visible = (Tab = "Vertical Import")
                Exit For
            End If
        Next I
    End Sub

    Private Sub tFile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tFile.KeyPress
        ' Pressing Enter in the file box reloads the worksheet list.
        If e.KeyChar = Chr(Keys.Return) Then GetTabs()
    End Sub

    ''' <summary>
    ''' Turns the form's input controls on or off together. The grid is hidden rather than disabled,
    ''' and mProcedure is told the same flag.
    ''' </summary>
    Public Sub Enable(ByVal Flag As Boolean)
        tFile.Enabled = Flag
        bFile.Enabled = Flag
        bImport.Enabled = Flag
        lsTab.Enabled = Flag
        cLimit.Enabled = Flag
        gData.Visible = Flag
        bSave.Enabled = Flag
        bDelete.Enabled = Flag
        bSetPS.Enabled = Flag
        bSetPr.Enabled = Flag
        bClose.Enabled = Flag
        Call mProcedure.Enable(Flag, "")
    End Sub

    ''' <summary>
    ''' Loads the Category table into DTC and adds three Long columns to it. It then queries the ID
    ''' range of each category's table by name.
    ''' </summary>
    Public Sub GetDataC()
        GetData(DTC, "SELECT * FROM Category", False)
        DTC.Columns.Add("IDCMin", GetType(Long))
        DTC.Columns.Add("IDCMax", GetType(Long))
        DTC.Columns.Add("IDC", GetType(Long))
        For I As Integer = 0 To DTC.Rows.Count - 1
            GetData(DTV, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM" + QSign(CStr(DTC.Rows(I).Item("Name"))), True)
        Next
    End Sub

    ''' <summary>
    ''' Picks the next project ID from the current ID range, then loads project IDs and names sorted
    ''' by name. The Station and Vertical Import tabs use these names for their dropdowns.
    ''' </summary>
    Public Sub GetDataP()
        GetData(DTV, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM Project", True)
        ' A Max(ID) of null means the Project table is empty, so numbering starts at 1.
        If IsDBNull(DTV.Rows(0).Item("IDMax")) Then
            IDP = 1
        Else
            IDPMin = DTV.Rows(0).Item("IDMin")
            IDPMax = DTV.Rows(DTV.Rows.Count - 1).Item("IDMax")
            ' A gap below the lowest ID is used first. For example, Min 5 and Max 20 gives 4,
            ' while Min 1 and Max 20 gives 21.
            If IDPMin > 1 Then
                IDP = IDPMin - 1
            Else
                IDP = IDPMax + 1
            End If
        End If
        GetData(DTP, "SELECT ID, Name FROM Project ORDER BY Name", False)
    End Sub

    ''' <summary>
    ''' Does the same ID selection for stations. For example, an empty Station table gives 1, and
    ''' Min 3 gives 2.
    ''' </summary>
    Public Sub GetDataS()
        GetData(DTV, "SELECT Min(ID) AS IDMin, Max(ID) AS IDMax FROM Station", True)
        If IsDBNull(DTV.Rows(0).Item("IDMax")) Then
            IDS = 1
        Else
            IDSMin = DTV.Rows(0).Item("IDMin")
            IDSMax = DTV.Rows(DTV.Rows.Count - 1).Item("IDMax")
            If IDSMin > 1 Then
                IDS = IDSMin - 1
            Else
                IDS = IDSMax + 1
            End If
        End If
        ' The LEFT JOIN keeps stations whose project is missing, with a null ProjectN.
        GetData(DTS, "SELECT Station.ID, ProjectID, Project.Name AS ProjectN, Station.Name FROM Station LEFT JOIN Project ON Station.ProjectID = Project.ID ORDER BY Project.Name, Station.Name", False)
    End Sub

    ''' <summary>
    ''' Fills lsTab with the worksheet names of the workbook named in tFile. The list is left empty
    ''' when the file does not exist.
    ''' </summary>
    Public Sub GetTabs()
        lsTab.Items.Clear()
        If Not System.IO.File.Exists(tFile.Text) Then Exit Sub
        Dim LCC As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The current culture is switched to en-US for the Excel calls and restored in Finally,
        ' even if opening the workbook throws.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")

        'Objects
        Dim xlApp, xlWorkBook As Object

        'Variables
        Dim L As Byte

        ' Starts an Excel instance through COM interop, and Quit in Finally ends it.
        xlApp = New Microsoft.Office.Interop.Excel.Application

        Try
            xlWorkBook = xlApp.Workbooks().Open(tFile.Text)
            ' Excel worksheet indexes start at 1.
            For L = 1 To xlWorkBook.Worksheets().Count()
                lsTab.Items.Add(xlWorkBook.Worksheets(L).Name)
            Next
        Finally
            ' xlWorkBook is still Nothing if Open failed. Close(False) shuts the workbook without
            ' saving.
            If xlWorkBook IsNot Nothing Then xlWorkBook.Close(False)
            xlApp.Quit()
            xlWorkBook = Nothing
            xlApp = Nothing

            Thread.CurrentThread.CurrentCulture = LCC
        End Try

    End Sub
End Class
