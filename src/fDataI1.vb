Option Compare Text

Imports Oracle.DataAccess.Client

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fDataI1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control stays Nothing and
    ''' unhooked until it is assigned there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form still releases its handle and controls even
        ' if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents sFile As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tFile As C1.Win.C1Input.C1TextBox
    Friend WithEvents bImport As C1.Win.C1Input.C1Button
    Friend WithEvents bFile As C1.Win.C1Input.C1Button
    Friend WithEvents dFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lData As System.Windows.Forms.Label
    Friend WithEvents sTab As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents lsTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents sData As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents gDataS As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents gDataP As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents gDataCP As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents cLimit As System.Windows.Forms.CheckBox
    Friend WithEvents bSetPS As C1.Win.C1Input.C1Button
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bSetPr As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bDelete As C1.Win.C1Input.C1Button

    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized with ReDim or assigned.
    ''' </summary>
    Dim DT() As DataTable
    Dim DTP As New DataTable
    Dim DTS As New DataTable
    Dim DTC As New DataTable
    Dim DTCP As New DataTable
    Dim DTV As New DataTable
    Dim T(0) As String 'Table name
    Dim Tab As String 'Selected tab
    ''' <summary>
    ''' Starts at -1, below any valid zero-based index.
    ''' </summary>
    Dim IT As Integer = -1 'Tab index
    Dim R As Long 'Short term row index: always from 1st to Nth
    Dim RMax As Long 'Row max for table and shown
    Dim RStep As Integer ' Increment for table
    Dim Add As Boolean 'Add/Edit mode
    Dim CT As String 'Column types
    Dim CT2 As String 'Column types subtable
    ''' <summary>
    ''' Byte only holds 0 to 255, so a larger subtable ID throws OverflowException under checked
    ''' arithmetic.
    ''' </summary>
    Dim IDPMin As Byte 'Minimum/maximum ID of subtable
    Dim IDPMax As Byte
    Dim IDP As Byte 'Current ID of subtable
    Dim IDSMin As Integer 'Minimum/maximum ID of subsubtable
    Dim IDSMax As Integer
    Dim IDS As Integer 'Current ID of subsubtable
    Dim CI As Integer 'Combo Item
    Dim Sort As Byte 'Sorting
    Dim Field As String 'Field
    'Loop
    Dim I As Integer 'Short term
    Dim I2 As Long 'Long term
    Dim I3 As Integer 'Second for short term
End Class
