Partial Class fReportA
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fReportA))
        Me.lsGroup = New C1.Win.C1List.C1Combo()
        Me.cGroup = New System.Windows.Forms.CheckBox()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sReport = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.pFilter = New System.Windows.Forms.Panel()
        Me.cViewP = New System.Windows.Forms.CheckBox()
        Me.lsLine = New C1.Win.C1List.C1Combo()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cViewL = New System.Windows.Forms.CheckBox()
        Me.lsTimeI = New C1.Win.C1List.C1Combo()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lsTimeU = New C1.Win.C1List.C1Combo()
        Me.cStratification = New System.Windows.Forms.CheckBox()
        Me.lsStratification = New C1.Win.C1List.C1Combo()
        Me.lsDegree = New C1.Win.C1List.C1Combo()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tvP = New System.Windows.Forms.TreeView()
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.bView = New C1.Win.C1Input.C1Button()
        Me.pReport = New System.Windows.Forms.Panel()
        Me.wReport = New System.Windows.Forms.WebBrowser()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.GraphT = New C1.Win.C1Chart.C1Chart()
        Me.GraphTS = New C1.Win.C1Chart.C1Chart()
        Me.GraphD = New C1.Win.C1Chart.C1Chart()
        Me.GraphD2 = New C1.Win.C1Chart.C1Chart()
        Me.GraphR = New C1.Win.C1Chart.C1Chart()
        Me.GraphC = New C1.Win.C1Chart.C1Chart()
        Me.GraphEF = New C1.Win.C1Chart.C1Chart()
        Me.GraphS = New C1.Win.C1Chart.C1Chart()
        Me.GraphS2 = New C1.Win.C1Chart.C1Chart()
        Me.dSave = New System.Windows.Forms.SaveFileDialog()
        Me.PDF = New C1.C1Pdf.C1PdfDocument()
        Me.GraphPZ = New C1.Win.C1Chart.C1Chart()
        Me.GraphPZ2 = New C1.Win.C1Chart.C1Chart()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTimeI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsStratification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDegree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pReport.SuspendLayout()
        CType(Me.GraphT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphTS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphD2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphEF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphS2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphPZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraphPZ2, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lsGroup.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.lsGroup.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsGroup.Size = New System.Drawing.Size(155, 22)
        Me.lsGroup.TabIndex = 1
        Me.lsGroup.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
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
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 37)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(224, 137)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sReport, Me.sTV})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 560)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'sReport
        '
        Me.sReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.sReport.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sReport.Enabled = False
        Me.sReport.Location = New System.Drawing.Point(252, 10)
        Me.sReport.Name = "sReport"
        Me.sReport.Size = New System.Drawing.Size(754, 505)
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.cViewP)
        Me.pFilter.Controls.Add(Me.lsLine)
        Me.pFilter.Controls.Add(Me.Label6)
        Me.pFilter.Controls.Add(Me.cViewL)
        Me.pFilter.Controls.Add(Me.lsTimeI)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Controls.Add(Me.Label4)
        Me.pFilter.Controls.Add(Me.lsTimeU)
        Me.pFilter.Controls.Add(Me.cStratification)
        Me.pFilter.Controls.Add(Me.lsStratification)
        Me.pFilter.Controls.Add(Me.lsDegree)
        Me.pFilter.Controls.Add(Me.Label3)
        Me.pFilter.Controls.Add(Me.tvP)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.Label7)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.ShapeContainer2)
        Me.pFilter.Location = New System.Drawing.Point(15, 184)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 332)
        Me.pFilter.TabIndex = 91
        '
        'cViewP
        '
        Me.cViewP.AutoSize = True
        Me.cViewP.Checked = True
        Me.cViewP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cViewP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cViewP.Location = New System.Drawing.Point(0, 318)
        Me.cViewP.Name = "cViewP"
        Me.cViewP.Size = New System.Drawing.Size(114, 17)
        Me.cViewP.TabIndex = 13
        Me.cViewP.Text = "View Data Point"
        Me.cViewP.UseVisualStyleBackColor = True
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
        Me.lsLine.Location = New System.Drawing.Point(125, 292)
        Me.lsLine.MatchEntryTimeout = CType(2000, Long)
        Me.lsLine.MaxDropDownItems = CType(5, Short)
        Me.lsLine.MaxLength = 32767
        Me.lsLine.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsLine.Name = "lsLine"
        Me.lsLine.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.lsLine.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsLine.Size = New System.Drawing.Size(100, 22)
        Me.lsLine.TabIndex = 12
        Me.lsLine.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsLine.PropBag = resources.GetString("lsLine.PropBag")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(-3, 296)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "Line Style :"
        '
        'cViewL
        '
        Me.cViewL.AutoSize = True
        Me.cViewL.Checked = True
        Me.cViewL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cViewL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cViewL.Location = New System.Drawing.Point(125, 318)
        Me.cViewL.Name = "cViewL"
        Me.cViewL.Size = New System.Drawing.Size(78, 17)
        Me.cViewL.TabIndex = 14
        Me.cViewL.Text = "View Line"
        Me.cViewL.UseVisualStyleBackColor = True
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
        Me.lsTimeI.Location = New System.Drawing.Point(125, 211)
        Me.lsTimeI.MatchEntryTimeout = CType(2000, Long)
        Me.lsTimeI.MaxDropDownItems = CType(15, Short)
        Me.lsTimeI.MaxLength = 32767
        Me.lsTimeI.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsTimeI.Name = "lsTimeI"
        Me.lsTimeI.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.lsTimeI.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsTimeI.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeI.TabIndex = 8
        Me.lsTimeI.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsTimeI.PropBag = resources.GetString("lsTimeI.PropBag")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(-3, 215)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Time Label :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(-3, 188)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 87
        Me.Label4.Text = "Average By :"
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
        Me.lsTimeU.Location = New System.Drawing.Point(125, 184)
        Me.lsTimeU.MatchEntryTimeout = CType(2000, Long)
        Me.lsTimeU.MaxDropDownItems = CType(15, Short)
        Me.lsTimeU.MaxLength = 32767
        Me.lsTimeU.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsTimeU.Name = "lsTimeU"
        Me.lsTimeU.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.lsTimeU.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsTimeU.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeU.TabIndex = 7
        Me.lsTimeU.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsTimeU.PropBag = resources.GetString("lsTimeU.PropBag")
        '
        'cStratification
        '
        Me.cStratification.AutoSize = True
        Me.cStratification.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cStratification.Location = New System.Drawing.Point(0, 241)
        Me.cStratification.Name = "cStratification"
        Me.cStratification.Size = New System.Drawing.Size(106, 17)
        Me.cStratification.TabIndex = 9
        Me.cStratification.Text = "Stratification :"
        Me.cStratification.UseVisualStyleBackColor = True
        '
        'lsStratification
        '
        Me.lsStratification.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsStratification.Caption = ""
        Me.lsStratification.CaptionHeight = 17
        Me.lsStratification.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsStratification.ColumnCaptionHeight = 17
        Me.lsStratification.ColumnFooterHeight = 17
        Me.lsStratification.ColumnHeaders = False
        Me.lsStratification.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsStratification.ContentHeight = 16
        Me.lsStratification.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsStratification.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsStratification.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsStratification.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsStratification.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsStratification.EditorHeight = 16
        Me.lsStratification.ExtendRightColumn = True
        Me.lsStratification.Images.Add(CType(resources.GetObject("lsStratification.Images"), System.Drawing.Image))
        Me.lsStratification.ItemHeight = 17
        Me.lsStratification.Location = New System.Drawing.Point(125, 238)
        Me.lsStratification.MatchEntryTimeout = CType(2000, Long)
        Me.lsStratification.MaxDropDownItems = CType(15, Short)
        Me.lsStratification.MaxLength = 32767
        Me.lsStratification.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsStratification.Name = "lsStratification"
        Me.lsStratification.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.lsStratification.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsStratification.Size = New System.Drawing.Size(100, 22)
        Me.lsStratification.TabIndex = 10
        Me.lsStratification.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsStratification.PropBag = resources.GetString("lsStratification.PropBag")
        '
        'lsDegree
        '
        Me.lsDegree.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsDegree.Caption = ""
        Me.lsDegree.CaptionHeight = 17
        Me.lsDegree.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsDegree.ColumnCaptionHeight = 17
        Me.lsDegree.ColumnFooterHeight = 17
        Me.lsDegree.ColumnHeaders = False
        Me.lsDegree.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsDegree.ContentHeight = 16
        Me.lsDegree.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsDegree.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsDegree.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDegree.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsDegree.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDegree.EditorHeight = 16
        Me.lsDegree.ExtendRightColumn = True
        Me.lsDegree.Images.Add(CType(resources.GetObject("lsDegree.Images"), System.Drawing.Image))
        Me.lsDegree.ItemHeight = 17
        Me.lsDegree.Location = New System.Drawing.Point(125, 265)
        Me.lsDegree.MatchEntryTimeout = CType(2000, Long)
        Me.lsDegree.MaxDropDownItems = CType(15, Short)
        Me.lsDegree.MaxLength = 32767
        Me.lsDegree.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsDegree.Name = "lsDegree"
        Me.lsDegree.RowDivider.Style = C1.Win.C1List.LineStyleEnum.[None]
        Me.lsDegree.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsDegree.Size = New System.Drawing.Size(100, 22)
        Me.lsDegree.TabIndex = 11
        Me.lsDegree.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsDegree.PropBag = resources.GetString("lsDegree.PropBag")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(-3, 269)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 78
        Me.Label3.Text = "Polynomial Degree :"
        '
        'tvP
        '
        Me.tvP.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tvP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tvP.HideSelection = False
        Me.tvP.HotTracking = True
        Me.tvP.ImageIndex = 2
        Me.tvP.ImageList = Me.IL
        Me.tvP.ItemHeight = 16
        Me.tvP.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tvP.Location = New System.Drawing.Point(1, 15)
        Me.tvP.Name = "tvP"
        Me.tvP.SelectedImageIndex = 0
        Me.tvP.Size = New System.Drawing.Size(222, 117)
        Me.tvP.TabIndex = 3
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "Item Project.BMP")
        Me.IL.Images.SetKeyName(1, "Item Station.BMP")
        Me.IL.Images.SetKeyName(2, "Item Category.BMP")
        Me.IL.Images.SetKeyName(3, "Item Parameter.BMP")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(-3, -3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Parameter :"
        '
        'lsDate2
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate2.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.lsDate2.Location = New System.Drawing.Point(125, 157)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 6
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 138)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 4
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(105, 161)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "to"
        '
        'lsDate1
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate1.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.lsDate1.Location = New System.Drawing.Point(0, 157)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 5
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(225, 332)
        Me.ShapeContainer2.TabIndex = 76
        Me.ShapeContainer2.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape1.Enabled = False
        Me.RectangleShape1.Location = New System.Drawing.Point(0, 13)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(224, 120)
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 15
        Me.bView.Text = "View Report"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'pReport
        '
        Me.pReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pReport.Controls.Add(Me.wReport)
        Me.pReport.Location = New System.Drawing.Point(253, 11)
        Me.pReport.Name = "pReport"
        Me.pReport.Size = New System.Drawing.Size(753, 504)
        Me.pReport.TabIndex = 93
        '
        'wReport
        '
        Me.wReport.Location = New System.Drawing.Point(0, 0)
        Me.wReport.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wReport.Name = "wReport"
        Me.wReport.ScrollBarsEnabled = False
        Me.wReport.Size = New System.Drawing.Size(753, 504)
        Me.wReport.TabIndex = 16
        Me.wReport.Visible = False
        '
        'bSave
        '
        Me.bSave.Enabled = False
        Me.bSave.Location = New System.Drawing.Point(252, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 17
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 18
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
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
        Me.TV.ItemHeight = 16
        Me.TV.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TV.Location = New System.Drawing.Point(16, 39)
        Me.TV.Name = "TV"
        Me.TV.SelectedImageIndex = 0
        Me.TV.Size = New System.Drawing.Size(222, 134)
        Me.TV.TabIndex = 2
        '
        'GraphT
        '
        Me.GraphT.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphT.Location = New System.Drawing.Point(252, 10)
        Me.GraphT.Name = "GraphT"
        Me.GraphT.PropBag = resources.GetString("GraphT.PropBag")
        Me.GraphT.Size = New System.Drawing.Size(755, 506)
        Me.GraphT.TabIndex = 95
        Me.GraphT.Visible = False
        '
        'GraphTS
        '
        Me.GraphTS.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphTS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphTS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphTS.Location = New System.Drawing.Point(252, 10)
        Me.GraphTS.Name = "GraphTS"
        Me.GraphTS.PropBag = resources.GetString("GraphTS.PropBag")
        Me.GraphTS.Size = New System.Drawing.Size(755, 506)
        Me.GraphTS.TabIndex = 96
        Me.GraphTS.Visible = False
        '
        'GraphD
        '
        Me.GraphD.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphD.Location = New System.Drawing.Point(252, 10)
        Me.GraphD.Name = "GraphD"
        Me.GraphD.PropBag = resources.GetString("GraphD.PropBag")
        Me.GraphD.Size = New System.Drawing.Size(755, 506)
        Me.GraphD.TabIndex = 100
        Me.GraphD.Visible = False
        '
        'GraphD2
        '
        Me.GraphD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphD2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphD2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphD2.Location = New System.Drawing.Point(252, 10)
        Me.GraphD2.Name = "GraphD2"
        Me.GraphD2.PropBag = resources.GetString("GraphD2.PropBag")
        Me.GraphD2.Size = New System.Drawing.Size(755, 506)
        Me.GraphD2.TabIndex = 106
        Me.GraphD2.Visible = False
        '
        'GraphR
        '
        Me.GraphR.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphR.Location = New System.Drawing.Point(252, 10)
        Me.GraphR.Name = "GraphR"
        Me.GraphR.PropBag = resources.GetString("GraphR.PropBag")
        Me.GraphR.Size = New System.Drawing.Size(755, 506)
        Me.GraphR.TabIndex = 107
        Me.GraphR.Visible = False
        '
        'GraphC
        '
        Me.GraphC.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphC.Location = New System.Drawing.Point(252, 10)
        Me.GraphC.Name = "GraphC"
        Me.GraphC.PropBag = resources.GetString("GraphC.PropBag")
        Me.GraphC.Size = New System.Drawing.Size(755, 506)
        Me.GraphC.TabIndex = 108
        Me.GraphC.Visible = False
        '
        'GraphEF
        '
        Me.GraphEF.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphEF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphEF.Location = New System.Drawing.Point(252, 10)
        Me.GraphEF.Name = "GraphEF"
        Me.GraphEF.PropBag = resources.GetString("GraphEF.PropBag")
        Me.GraphEF.Size = New System.Drawing.Size(755, 506)
        Me.GraphEF.TabIndex = 109
        Me.GraphEF.Visible = False
        '
        'GraphS
        '
        Me.GraphS.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphS.Location = New System.Drawing.Point(252, 10)
        Me.GraphS.Name = "GraphS"
        Me.GraphS.PropBag = resources.GetString("GraphS.PropBag")
        Me.GraphS.Size = New System.Drawing.Size(755, 506)
        Me.GraphS.TabIndex = 110
        Me.GraphS.Visible = False
        '
        'GraphS2
        '
        Me.GraphS2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphS2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GraphS2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphS2.Location = New System.Drawing.Point(252, 10)
        Me.GraphS2.Name = "GraphS2"
        Me.GraphS2.PropBag = resources.GetString("GraphS2.PropBag")
        Me.GraphS2.Size = New System.Drawing.Size(755, 506)
        Me.GraphS2.TabIndex = 111
        Me.GraphS2.Visible = False
        '
        'dSave
        '
        Me.dSave.Filter = "Adobe Acrobat Files (*.pdf)|*.PDF"
        Me.dSave.OverwritePrompt = False
        Me.dSave.Title = "Save Report"
        '
        'PDF
        '
        Me.PDF.DocumentInfo.Producer = ""
        Me.PDF.PaperKind = System.Drawing.Printing.PaperKind.A4
        '
        'GraphPZ
        '
        Me.GraphPZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphPZ.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GraphPZ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphPZ.Location = New System.Drawing.Point(252, 10)
        Me.GraphPZ.Name = "GraphPZ"
        Me.GraphPZ.PropBag = resources.GetString("GraphPZ.PropBag")
        Me.GraphPZ.Size = New System.Drawing.Size(755, 506)
        Me.GraphPZ.TabIndex = 113
        Me.GraphPZ.Visible = False
        '
        'GraphPZ2
        '
        Me.GraphPZ2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.GraphPZ2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GraphPZ2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.GraphPZ2.Location = New System.Drawing.Point(252, 10)
        Me.GraphPZ2.Name = "GraphPZ2"
        Me.GraphPZ2.PropBag = resources.GetString("GraphPZ2.PropBag")
        Me.GraphPZ2.Size = New System.Drawing.Size(755, 506)
        Me.GraphPZ2.TabIndex = 115
        Me.GraphPZ2.Visible = False
        '
        'fReportA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 560)
        Me.Controls.Add(Me.GraphPZ2)
        Me.Controls.Add(Me.GraphPZ)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.GraphS2)
        Me.Controls.Add(Me.GraphS)
        Me.Controls.Add(Me.GraphEF)
        Me.Controls.Add(Me.GraphC)
        Me.Controls.Add(Me.GraphR)
        Me.Controls.Add(Me.GraphD2)
        Me.Controls.Add(Me.GraphD)
        Me.Controls.Add(Me.GraphTS)
        Me.Controls.Add(Me.GraphT)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.pReport)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fReportA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report (All Graphs)"
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTimeI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsStratification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDegree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pReport.ResumeLayout(False)
        CType(Me.GraphT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphTS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphD2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphS2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphPZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraphPZ2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
