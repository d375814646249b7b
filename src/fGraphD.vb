' Declares a chart-viewing form: two C1Chart charts with tree views, filter combos for group,
' graph, line, stratification and time unit, date and numeric range inputs, and buttons for
' viewing, exporting, saving and colour changes. The form also holds state fields that its event
' handlers share, such as the two data tables and selected parameter, project, station and colour
' values. The constructor builds the controls, and Dispose releases them when the form closes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fGraphD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because until then every
    ''' WithEvents field below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form is still disposed even if releasing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call (disposing True), not
            ' during finalization, and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses attach to these controls, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents sGraph As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sGraph2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents Graph2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents lsGraph As C1.Win.C1List.C1Combo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lsLine As C1.Win.C1List.C1Combo
    Friend WithEvents cStratification As System.Windows.Forms.CheckBox
    Friend WithEvents lsStratification As C1.Win.C1List.C1Combo
    Friend WithEvents tvP As System.Windows.Forms.TreeView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cViewP As System.Windows.Forms.CheckBox
    Friend WithEvents cViewL As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lsTimeU As C1.Win.C1List.C1Combo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tValue2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tValue1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cRangeV As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents bSaveGraph2 As C1.Win.C1Input.C1Button
    Friend WithEvents bExport2 As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveColor As C1.Win.C1Input.C1Button
    Friend WithEvents bChangeColor As C1.Win.C1Input.C1Button

    ''' <summary>
    ''' Both tables start empty rather than Nothing, so reading them before any query fills them
    ''' finds zero rows instead of raising an error.
    ''' </summary>
    Dim DT As New DataTable
    Dim DT2 As New DataTable
    Dim Table As String
    Dim CategoryID As Integer
    Dim Parameter As String
    Dim ParameterQ As String
    ''' <summary>
    ''' Starts from DefaultColor, a member defined outside this class.
    ''' </summary>
    Dim ParameterC As Color = DefaultColor
    Dim Project As String
    Dim Station As String
    ''' <summary>
    ''' StationN and C start with one element at index 0, while StationL has no array until one is
    ''' assigned.
    ''' </summary>
    Dim StationN(0) As String
    Dim StationL() As Single
    Dim FromQ As String
    Dim C(0) As Color

    Dim Series As Integer
    ''' <summary>
    ''' RC and RC2 start at -1, while the counters I, I2 and IU below start at 0.
    ''' </summary>
    Dim RC As Integer = -1
    Dim RC2 As Integer = -1
    Dim I As Integer
    Dim I2 As Integer
    Dim IU As Integer
End Class
