' Declares the designer-side part of a Windows form holding two C1Chart graphs, a filter panel of
' date and value range, time-unit, line, percentage and parameter selectors, a tree view, and
' save, export, view and close buttons. Every WithEvents control field starts as Nothing, so the
' constructor must run InitializeComponent before any of them is used. Option Compare Text makes
' string comparisons in this file, such as with = or Like, case-insensitive.
Option Compare Text

#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports Microsoft
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fGraphPZ
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on explicit disposal (disposing True), because
            ' during finalization they may already have been collected.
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
    ''' WithEvents lets methods attach to these controls through Handles clauses, and assigning a
    ''' new instance moves those handlers to it.
    ''' </summary>
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sGraph As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sGraph2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents Graph2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents lsGraph As C1.Win.C1List.C1Combo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lsLine As C1.Win.C1List.C1Combo
    Friend WithEvents Label6 As System.Windows.Forms.Label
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
    Friend WithEvents lsPercentage As C1.Win.C1List.C1Combo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lsTimeI As C1.Win.C1List.C1Combo
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lsParameter As System.Windows.Forms.CheckedListBox
    Friend WithEvents bSaveGraph2 As C1.Win.C1Input.C1Button
    Friend WithEvents bExport2 As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents bSaveColor As C1.Win.C1Input.C1Button

#Region "Variables"
    ''' <summary>
    ''' The DataTables are created along with the form, so they are never Nothing, while the string
    ''' fields stay Nothing until assigned.
    ''' </summary>
    Dim DT As New DataTable, DTP As New DataTable
    Dim Table As String, CategoryID As Integer
    Dim Parameter As String, ParameterP As String, ParameterT As String, Unit As String
    Dim Project As String, Station As String, ID As String, D As String
    ''' <summary>
    ''' C is declared without a size and stays Nothing until ReDim or an assignment gives it
    ''' elements.
    ''' </summary>
    Dim C() As Color, Series As Integer
    ''' <summary>
    ''' Starts True, so any check of this flag treats the form as still loading until the flag is
    ''' explicitly cleared.
    ''' </summary>
    Dim LoadingGraph As Boolean = True
    Dim RC As Integer = -1
    ''' <summary>
    ''' IP is a Byte, so it holds only 0 to 255, and going past that raises an overflow under Visual
    ''' Basic's default checked arithmetic.
    ''' </summary>
    Dim I, I2, I3, IU As Integer, IP As Byte
#End Region

    ''' <summary>
    ''' InitializeComponent must run first because it creates and lays out the controls declared
    ''' above.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
