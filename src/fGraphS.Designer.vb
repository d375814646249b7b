<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fGraphS
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fGraphS))
        Me.lsGroup = New C1.Win.C1List.C1Combo
        Me.cGroup = New System.Windows.Forms.CheckBox
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.sGraph2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.sGraph = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Graph = New C1.Win.C1Chart.C1Chart
        Me.Graph2 = New C1.Win.C1Chart.C1Chart
        Me.pFilter = New System.Windows.Forms.Panel
        Me.lsTimeI = New C1.Win.C1List.C1Combo
        Me.Label6 = New System.Windows.Forms.Label
        Me.lsGraph = New C1.Win.C1List.C1Combo
        Me.Label3 = New System.Windows.Forms.Label
        Me.lsLine = New C1.Win.C1List.C1Combo
        Me.cViewP = New System.Windows.Forms.CheckBox
        Me.cViewL = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lsTimeU = New C1.Win.C1List.C1Combo
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tValue2 = New C1.Win.C1Input.C1NumericEdit
        Me.tValue1 = New C1.Win.C1Input.C1NumericEdit
        Me.cRangeV = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit
        Me.cRangeD = New System.Windows.Forms.CheckBox
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.TV = New System.Windows.Forms.TreeView
        Me.bClose = New C1.Win.C1Input.C1Button
        Me.bSaveGraph = New C1.Win.C1Input.C1Button
        Me.bExport = New C1.Win.C1Input.C1Button
        Me.bView = New C1.Win.C1Input.C1Button
        Me.bSaveGraph2 = New C1.Win.C1Input.C1Button
        Me.bExport2 = New C1.Win.C1Input.C1Button
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsTimeI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tValue2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tValue1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lsGroup
        '
        Me.lsGroup.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsGroup.Caption = ""
        Me.lsGroup.CaptionHeight = 17
        Me.lsGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsGroup.ColumnCaptionHeight = 17
        Me.lsGroup.ColumnFooterHeight = 17
        Me.lsGroup.ColumnHeaders = False
        Me.lsGroup.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsGroup.ContentHeight = 16
        Me.lsGroup.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsGroup.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsGroup.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsGroup.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsGroup.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsGroup.EditorHeight = 16
        Me.lsGroup.ExtendRightColumn = True
        Me.lsGroup.Images.Add(CType(resources.GetObject("lsGroup.Images"), System.Drawing.Image))
        Me.lsGroup.ItemHeight = 17
        Me.lsGroup.Location = New System.Drawing.Point(85, 10)
        Me.lsGroup.MatchEntryTimeout = CType(2000, Long)
        Me.lsGroup.MaxDropDownItems = CType(15, Short)
        Me.lsGroup.MaxLength = 32767
        Me.lsGroup.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsGroup.Name = "lsGroup"
        Me.lsGroup.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsGroup.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsGroup.Size = New System.Drawing.Size(155, 22)
        Me.lsGroup.TabIndex = 1
        Me.lsGroup.VisualStyle = CType(2, C1.Win.C1List.VisualStyle)
        Me.lsGroup.PropBag = resources.GetString("lsGroup.PropBag")
        '
        'cGroup
        '
        Me.cGroup.AutoSize = True
        Me.cGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cGroup.Location = New System.Drawing.Point(15, 13)
        Me.cGroup.Name = "cGroup"
        Me.cGroup.Size = New System.Drawing.Size(66, 17)
        Me.cGroup.TabIndex = 0
        Me.cGroup.Text = "Group :"
        Me.cGroup.UseVisualStyleBackColor = True
        '
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 37)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(224, 262)
        '
        'sGraph2
        '
        Me.sGraph2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sGraph2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sGraph2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sGraph2.Enabled = False
        Me.sGraph2.Location = New System.Drawing.Point(635, 10)
        Me.sGraph2.Name = "sGraph2"
        Me.sGraph2.Size = New System.Drawing.Size(370, 505)
        '
        'sGraph
        '
        Me.sGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sGraph.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sGraph.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sGraph.Enabled = False
        Me.sGraph.Location = New System.Drawing.Point(252, 10)
        Me.sGraph.Name = "sGraph"
        Me.sGraph.Size = New System.Drawing.Size(370, 505)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sGraph, Me.sGraph2, Me.sTV})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'Graph
        '
        Me.Graph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Graph.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph.Location = New System.Drawing.Point(252, 10)
        Me.Graph.Name = "Graph"
        Me.Graph.PropBag = resources.GetString("Graph.PropBag")
        Me.Graph.Size = New System.Drawing.Size(371, 506)
        Me.Graph.TabIndex = 50
        Me.Graph.Visible = False
        '
        'Graph2
        '
        Me.Graph2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Graph2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph2.Location = New System.Drawing.Point(635, 10)
        Me.Graph2.Name = "Graph2"
        Me.Graph2.PropBag = resources.GetString("Graph2.PropBag")
        Me.Graph2.Size = New System.Drawing.Size(371, 506)
        Me.Graph2.TabIndex = 51
        Me.Graph2.Visible = False
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.lsTimeI)
        Me.pFilter.Controls.Add(Me.Label6)
        Me.pFilter.Controls.Add(Me.lsGraph)
        Me.pFilter.Controls.Add(Me.Label3)
        Me.pFilter.Controls.Add(Me.lsLine)
        Me.pFilter.Controls.Add(Me.cViewP)
        Me.pFilter.Controls.Add(Me.cViewL)
        Me.pFilter.Controls.Add(Me.Label5)
        Me.pFilter.Controls.Add(Me.lsTimeU)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Controls.Add(Me.Label4)
        Me.pFilter.Controls.Add(Me.tValue2)
        Me.pFilter.Controls.Add(Me.tValue1)
        Me.pFilter.Controls.Add(Me.cRangeV)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Location = New System.Drawing.Point(15, 305)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 211)
        Me.pFilter.TabIndex = 54
        '
        'lsTimeI
        '
        Me.lsTimeI.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsTimeI.Caption = ""
        Me.lsTimeI.CaptionHeight = 17
        Me.lsTimeI.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsTimeI.ColumnCaptionHeight = 17
        Me.lsTimeI.ColumnFooterHeight = 17
        Me.lsTimeI.ColumnHeaders = False
        Me.lsTimeI.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsTimeI.ContentHeight = 16
        Me.lsTimeI.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsTimeI.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsTimeI.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsTimeI.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsTimeI.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsTimeI.EditorHeight = 16
        Me.lsTimeI.ExtendRightColumn = True
        Me.lsTimeI.Images.Add(CType(resources.GetObject("lsTimeI.Images"), System.Drawing.Image))
        Me.lsTimeI.ItemHeight = 17
        Me.lsTimeI.Location = New System.Drawing.Point(125, 117)
        Me.lsTimeI.MatchEntryTimeout = CType(2000, Long)
        Me.lsTimeI.MaxDropDownItems = CType(15, Short)
        Me.lsTimeI.MaxLength = 32767
        Me.lsTimeI.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsTimeI.Name = "lsTimeI"
        Me.lsTimeI.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsTimeI.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsTimeI.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeI.TabIndex = 10
        Me.lsTimeI.VisualStyle = CType(2, C1.Win.C1List.VisualStyle)
        Me.lsTimeI.PropBag = resources.GetString("lsTimeI.PropBag")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(-3, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Time Label :"
        '
        'lsGraph
        '
        Me.lsGraph.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsGraph.Caption = ""
        Me.lsGraph.CaptionHeight = 17
        Me.lsGraph.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsGraph.ColumnCaptionHeight = 17
        Me.lsGraph.ColumnFooterHeight = 17
        Me.lsGraph.ColumnHeaders = False
        Me.lsGraph.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsGraph.ContentHeight = 16
        Me.lsGraph.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsGraph.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsGraph.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsGraph.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsGraph.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsGraph.EditorHeight = 16
        Me.lsGraph.ExtendRightColumn = True
        Me.lsGraph.Images.Add(CType(resources.GetObject("lsGraph.Images"), System.Drawing.Image))
        Me.lsGraph.ItemHeight = 17
        Me.lsGraph.Location = New System.Drawing.Point(50, 171)
        Me.lsGraph.MatchEntryTimeout = CType(2000, Long)
        Me.lsGraph.MaxDropDownItems = CType(15, Short)
        Me.lsGraph.MaxLength = 32767
        Me.lsGraph.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsGraph.Name = "lsGraph"
        Me.lsGraph.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsGraph.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsGraph.Size = New System.Drawing.Size(175, 22)
        Me.lsGraph.TabIndex = 12
        Me.lsGraph.VisualStyle = CType(2, C1.Win.C1List.VisualStyle)
        Me.lsGraph.PropBag = resources.GetString("lsGraph.PropBag")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-3, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 58
        Me.Label3.Text = "Graph :"
        '
        'lsLine
        '
        Me.lsLine.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsLine.Caption = ""
        Me.lsLine.CaptionHeight = 17
        Me.lsLine.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsLine.ColumnCaptionHeight = 17
        Me.lsLine.ColumnFooterHeight = 17
        Me.lsLine.ColumnHeaders = False
        Me.lsLine.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsLine.ContentHeight = 16
        Me.lsLine.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsLine.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsLine.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsLine.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsLine.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsLine.EditorHeight = 16
        Me.lsLine.ExtendRightColumn = True
        Me.lsLine.Images.Add(CType(resources.GetObject("lsLine.Images"), System.Drawing.Image))
        Me.lsLine.ItemHeight = 17
        Me.lsLine.Location = New System.Drawing.Point(125, 144)
        Me.lsLine.MatchEntryTimeout = CType(2000, Long)
        Me.lsLine.MaxDropDownItems = CType(15, Short)
        Me.lsLine.MaxLength = 32767
        Me.lsLine.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsLine.Name = "lsLine"
        Me.lsLine.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsLine.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsLine.Size = New System.Drawing.Size(100, 22)
        Me.lsLine.TabIndex = 11
        Me.lsLine.VisualStyle = CType(2, C1.Win.C1List.VisualStyle)
        Me.lsLine.PropBag = resources.GetString("lsLine.PropBag")
        '
        'cViewP
        '
        Me.cViewP.AutoSize = True
        Me.cViewP.Checked = True
        Me.cViewP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cViewP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cViewP.Location = New System.Drawing.Point(0, 197)
        Me.cViewP.Name = "cViewP"
        Me.cViewP.Size = New System.Drawing.Size(114, 17)
        Me.cViewP.TabIndex = 13
        Me.cViewP.Text = "View Data Point"
        Me.cViewP.UseVisualStyleBackColor = True
        '
        'cViewL
        '
        Me.cViewL.AutoSize = True
        Me.cViewL.Checked = True
        Me.cViewL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cViewL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cViewL.Location = New System.Drawing.Point(125, 197)
        Me.cViewL.Name = "cViewL"
        Me.cViewL.Size = New System.Drawing.Size(78, 17)
        Me.cViewL.TabIndex = 14
        Me.cViewL.Text = "View Line"
        Me.cViewL.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-3, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Line Style :"
        '
        'lsTimeU
        '
        Me.lsTimeU.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsTimeU.Caption = ""
        Me.lsTimeU.CaptionHeight = 17
        Me.lsTimeU.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsTimeU.ColumnCaptionHeight = 17
        Me.lsTimeU.ColumnFooterHeight = 17
        Me.lsTimeU.ColumnHeaders = False
        Me.lsTimeU.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsTimeU.ContentHeight = 16
        Me.lsTimeU.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsTimeU.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsTimeU.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsTimeU.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsTimeU.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsTimeU.EditorHeight = 16
        Me.lsTimeU.ExtendRightColumn = True
        Me.lsTimeU.Images.Add(CType(resources.GetObject("lsTimeU.Images"), System.Drawing.Image))
        Me.lsTimeU.ItemHeight = 17
        Me.lsTimeU.Location = New System.Drawing.Point(125, 90)
        Me.lsTimeU.MatchEntryTimeout = CType(2000, Long)
        Me.lsTimeU.MaxDropDownItems = CType(15, Short)
        Me.lsTimeU.MaxLength = 32767
        Me.lsTimeU.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsTimeU.Name = "lsTimeU"
        Me.lsTimeU.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsTimeU.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsTimeU.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeU.TabIndex = 9
        Me.lsTimeU.VisualStyle = CType(2, C1.Win.C1List.VisualStyle)
        Me.lsTimeU.PropBag = resources.GetString("lsTimeU.PropBag")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Average By :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(105, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "to"
        '
        'tValue2
        '
        Me.tValue2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tValue2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tValue2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tValue2.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tValue2.Calculator.VisualStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.tValue2.Calculator.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.tValue2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.tValue2.EmptyAsNull = True
        Me.tValue2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tValue2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.tValue2.Location = New System.Drawing.Point(125, 63)
        Me.tValue2.Name = "tValue2"
        Me.tValue2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.tValue2.Size = New System.Drawing.Size(100, 22)
        Me.tValue2.TabIndex = 8
        Me.tValue2.Tag = Nothing
        Me.tValue2.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'tValue1
        '
        Me.tValue1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tValue1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tValue1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tValue1.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tValue1.Calculator.VisualStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.tValue1.Calculator.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.tValue1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.tValue1.EmptyAsNull = True
        Me.tValue1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tValue1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.tValue1.Location = New System.Drawing.Point(0, 63)
        Me.tValue1.Name = "tValue1"
        Me.tValue1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.tValue1.Size = New System.Drawing.Size(100, 22)
        Me.tValue1.TabIndex = 7
        Me.tValue1.Tag = Nothing
        Me.tValue1.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'cRangeV
        '
        Me.cRangeV.AutoSize = True
        Me.cRangeV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeV.Location = New System.Drawing.Point(0, 44)
        Me.cRangeV.Name = "cRangeV"
        Me.cRangeV.Size = New System.Drawing.Size(105, 17)
        Me.cRangeV.TabIndex = 6
        Me.cRangeV.Text = "Depth Range :"
        Me.cRangeV.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "to"
        '
        'lsDate2
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate2.Calendar.VisualStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.lsDate2.Calendar.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.lsDate2.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate2.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate2.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.Location = New System.Drawing.Point(125, 18)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 5
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate2.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'lsDate1
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate1.Calendar.VisualStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.lsDate1.Calendar.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        Me.lsDate1.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate1.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate1.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.Location = New System.Drawing.Point(0, 18)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 4
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate1.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, -1)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 3
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "Item Project.BMP")
        Me.IL.Images.SetKeyName(1, "Item Station.BMP")
        Me.IL.Images.SetKeyName(2, "Item Calendar.BMP")
        '
        'TV
        '
        Me.TV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV.CheckBoxes = True
        Me.TV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.TV.HideSelection = False
        Me.TV.HotTracking = True
        Me.TV.ImageIndex = 0
        Me.TV.ImageList = Me.IL
        Me.TV.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TV.Location = New System.Drawing.Point(16, 39)
        Me.TV.Name = "TV"
        Me.TV.SelectedImageIndex = 0
        Me.TV.Size = New System.Drawing.Size(223, 259)
        Me.TV.TabIndex = 2
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 20
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'bSaveGraph
        '
        Me.bSaveGraph.Enabled = False
        Me.bSaveGraph.Location = New System.Drawing.Point(358, 525)
        Me.bSaveGraph.Name = "bSaveGraph"
        Me.bSaveGraph.Size = New System.Drawing.Size(100, 25)
        Me.bSaveGraph.TabIndex = 17
        Me.bSaveGraph.Text = "Save As Image"
        Me.bSaveGraph.UseVisualStyleBackColor = True
        Me.bSaveGraph.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'bExport
        '
        Me.bExport.Enabled = False
        Me.bExport.Location = New System.Drawing.Point(252, 525)
        Me.bExport.Name = "bExport"
        Me.bExport.Size = New System.Drawing.Size(100, 25)
        Me.bExport.TabIndex = 16
        Me.bExport.Text = "Export"
        Me.bExport.UseVisualStyleBackColor = True
        Me.bExport.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 15
        Me.bView.Text = "View Graph"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'bSaveGraph2
        '
        Me.bSaveGraph2.Enabled = False
        Me.bSaveGraph2.Location = New System.Drawing.Point(741, 525)
        Me.bSaveGraph2.Name = "bSaveGraph2"
        Me.bSaveGraph2.Size = New System.Drawing.Size(100, 25)
        Me.bSaveGraph2.TabIndex = 19
        Me.bSaveGraph2.Text = "Save As Image"
        Me.bSaveGraph2.UseVisualStyleBackColor = True
        Me.bSaveGraph2.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'bExport2
        '
        Me.bExport2.Enabled = False
        Me.bExport2.Location = New System.Drawing.Point(635, 525)
        Me.bExport2.Name = "bExport2"
        Me.bExport2.Size = New System.Drawing.Size(100, 25)
        Me.bExport2.TabIndex = 18
        Me.bExport2.Text = "Export"
        Me.bExport2.UseVisualStyleBackColor = True
        Me.bExport2.VisualStyleBaseStyle = CType(2, C1.Win.C1Input.VisualStyle)
        '
        'fGraphS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.bSaveGraph2)
        Me.Controls.Add(Me.bExport2)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bSaveGraph)
        Me.Controls.Add(Me.bExport)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.Graph2)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "fGraphS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Graph (Stratification)"
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsTimeI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsGraph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tValue2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tValue1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sGraph2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sGraph As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents Graph2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents lsGraph As C1.Win.C1List.C1Combo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lsLine As C1.Win.C1List.C1Combo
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
    Friend WithEvents lsTimeI As C1.Win.C1List.C1Combo
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph2 As C1.Win.C1Input.C1Button
    Friend WithEvents bExport2 As C1.Win.C1Input.C1Button
End Class
