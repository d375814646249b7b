' Holds the designer half of a report form: working state (four DataTables, parameter and station
' names, color arrays, integer counters and a PDF output path) and the WithEvents controls (filter
' combos, date editors, tree views, eleven C1 charts, a C1 PDF document, a save dialog and a
' WebBrowser). The constructor only runs InitializeComponent. Dispose releases the components
' container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fReportA
    Inherits System.Windows.Forms.Form

    Dim DT As New DataTable, DT2 As New DataTable, DTS As New DataTable, DTC As New DataTable
    ''' <summary>
    ''' ParameterC starts as DefaultColor, a value defined outside this class, so it has that color
    ''' before any parameter is chosen.
    ''' </summary>
    Dim Table As String, Parameter As String, ParameterQ As String, ParameterC As Color = DefaultColor
    Dim HasS As Boolean
    ''' <summary>
    ''' StationN starts with one element (index 0). StationL has no bounds and stays Nothing until
    ''' an array is assigned or ReDim is used.
    ''' </summary>
    Dim Project As String, Station As String, StationN(0) As String, StationL() As Single
    Dim FromQ As String, ID As String, IDS As String
    Dim DF1 As String, DF2 As String
    ''' <summary>
    ''' C and CPZ each start as one-element arrays holding the default Color, so index 0 is valid
    ''' from construction.
    ''' </summary>
    Dim C(0) As Color, CPZ(0) As Color
    ''' <summary>
    ''' RC starts at -1 rather than 0. Report appends "Report.PDF" directly to ADPath with no
    ''' separator, once, when the form is constructed.
    ''' </summary>
    Dim Series As Integer, RC As Integer = -1, Report As String = ADPath & "Report.PDF"
    Dim I As Integer, I2 As Integer, I3 As Integer, IU As Integer

    ''' <summary>
    ''' InitializeComponent must run before any control declared below is used, because those fields
    ''' are Nothing until it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is Nothing when the designer added no container items. When disposing is
            ' False the call comes from finalization, and managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base Form is still disposed if disposing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls. Assigning a new instance to one of
    ''' these fields moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents cStratification As System.Windows.Forms.CheckBox
    Friend WithEvents lsStratification As C1.Win.C1List.C1Combo
    Friend WithEvents lsDegree As C1.Win.C1List.C1Combo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tvP As System.Windows.Forms.TreeView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents lsTimeI As C1.Win.C1List.C1Combo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lsTimeU As C1.Win.C1List.C1Combo
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents sReport As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents pReport As System.Windows.Forms.Panel
    Friend WithEvents wReport As System.Windows.Forms.WebBrowser
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents GraphT As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphTS As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphD As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphD2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphR As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphC As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphEF As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphS As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphS2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents dSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PDF As C1.C1Pdf.C1PdfDocument
    Friend WithEvents GraphPZ As C1.Win.C1Chart.C1Chart
    Friend WithEvents GraphPZ2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents cViewP As System.Windows.Forms.CheckBox
    Friend WithEvents lsLine As C1.Win.C1List.C1Combo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cViewL As System.Windows.Forms.CheckBox
End Class
