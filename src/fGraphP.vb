' Declares part of the fGraphP form: designer-wired controls for three charts, three parameter
' combos with paired numeric range editors and enabling check boxes, a tree view with its image
' list, and action buttons, plus private tables, small arrays and flags. The constructor builds
' the controls before anything else touches them, and Dispose releases the component container
' before the base form cleans up. Option Compare Text makes string comparisons and Like in this
' file case-insensitive.
Option Compare Text

Imports C1.Win.C1Chart

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fGraphP
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class attach to these controls through Handles clauses, and
    ''' each field stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sGraph As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tDepth2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tDepth1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cViewS As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tValueD2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tValueD1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tValue2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tValue1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cRangeV As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lsParameter2 As C1.Win.C1List.C1Combo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsParameter As C1.Win.C1List.C1Combo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents dColor As System.Windows.Forms.ColorDialog
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents bChangeColor As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents Graph2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents Graph3 As C1.Win.C1Chart.C1Chart
    Friend WithEvents lsParameter3 As C1.Win.C1List.C1Combo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tValue32 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tValue31 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cRangeV3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tValue22 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents tValue21 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents cRangeV2 As System.Windows.Forms.CheckBox
    Friend WithEvents bSaveStratification As C1.Win.C1Input.C1Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents bSaveColor As C1.Win.C1Input.C1Button

    ''' <summary>
    ''' The four tables are created empty with the form, so code reading them before any fill sees
    ''' zero rows rather than Nothing.
    ''' </summary>
    Private DT As New DataTable
    Private DT2 As New DataTable
    Private DTC As New DataTable
    Private DTM As New DataTable
    ''' <summary>
    ''' VB array bounds are upper indexes, so CategoryID(2) holds three elements, 0 through 2; P, X
    ''' and XMin are sized the same way.
    ''' </summary>
    Private CategoryID(2) As Integer
    Private HasP2 As Boolean
    Private HasP3 As Boolean
    Private Parameter As String ' Tên của thông số quan trắc
    Private Project As String ' Mã của dự án
    Private Station As String ' Mã của điểm quan trắc
    Private ID As String ' Mã của điểm quan trắc/ Mã của đoạn sông
    ''' <summary>
    ''' Unit is declared without a size and stays Nothing until an array is assigned to it.
    ''' </summary>
    Private P(2), Unit() As String ' Tên + ĐVĐ của thông số quan trắc
    Private TN As TreeNode
    Private LL As Point
    Private LS As Size
    Private PL As Point
    Private PS As Size
    Private X(2), XMin(2) As Double
    ''' <summary>
    ''' Three colors by index: index 0 takes mVariable.DefaultColor, read when the form is
    ''' constructed, while 1 and 2 are fixed RGB values.
    ''' </summary>
    Private C() As Color = {mVariable.DefaultColor, Color.FromArgb(198, 80, 74), Color.FromArgb(156, 186, 90)}
    Private Series As Integer
    Private LoadingGraph As Boolean
    ''' <summary>
    ''' RC starts at -1 rather than the default 0, so it matches no zero-based index until code sets
    ''' it.
    ''' </summary>
    Private RC As Integer = -1
    Private I, I2 As Integer
    ''' <summary>
    ''' IP is a Byte, so it holds only 0 to 255, and assigning a value outside that range throws an
    ''' OverflowException under default checked arithmetic.
    ''' </summary>
    Private IP As Byte

    ''' <summary>
    ''' InitializeComponent runs first so the control fields exist before any other code uses the
    ''' form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone, and the null check covers a form that never created a components
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
