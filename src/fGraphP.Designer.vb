Partial Class fGraphP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fGraphP))
		Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.sGraph = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.pFilter = New System.Windows.Forms.Panel()
		Me.cViewS = New System.Windows.Forms.CheckBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.tValue32 = New C1.Win.C1Input.C1NumericEdit()
		Me.tValue31 = New C1.Win.C1Input.C1NumericEdit()
		Me.cRangeV3 = New System.Windows.Forms.CheckBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.tValue22 = New C1.Win.C1Input.C1NumericEdit()
		Me.tValue21 = New C1.Win.C1Input.C1NumericEdit()
		Me.cRangeV2 = New System.Windows.Forms.CheckBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.tDepth2 = New C1.Win.C1Input.C1NumericEdit()
		Me.tDepth1 = New C1.Win.C1Input.C1NumericEdit()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.tValueD2 = New C1.Win.C1Input.C1NumericEdit()
		Me.tValueD1 = New C1.Win.C1Input.C1NumericEdit()
		Me.cRangeD = New System.Windows.Forms.CheckBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.tValue2 = New C1.Win.C1Input.C1NumericEdit()
		Me.tValue1 = New C1.Win.C1Input.C1NumericEdit()
		Me.cRangeV = New System.Windows.Forms.CheckBox()
		Me.lsParameter3 = New C1.Win.C1List.C1Combo()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lsParameter2 = New C1.Win.C1List.C1Combo()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lsParameter = New C1.Win.C1List.C1Combo()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.TV = New System.Windows.Forms.TreeView()
		Me.IL = New System.Windows.Forms.ImageList(Me.components)
		Me.dColor = New System.Windows.Forms.ColorDialog()
		Me.bView = New C1.Win.C1Input.C1Button()
		Me.bChangeColor = New C1.Win.C1Input.C1Button()
		Me.bExport = New C1.Win.C1Input.C1Button()
		Me.bSaveGraph = New C1.Win.C1Input.C1Button()
		Me.bClose = New C1.Win.C1Input.C1Button()
		Me.Graph = New C1.Win.C1Chart.C1Chart()
		Me.Graph2 = New C1.Win.C1Chart.C1Chart()
		Me.Graph3 = New C1.Win.C1Chart.C1Chart()
		Me.bSaveStratification = New C1.Win.C1Input.C1Button()
		Me.bSaveColor = New C1.Win.C1Input.C1Button()
		Me.pFilter.SuspendLayout()
		CType(Me.tValue32, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValue31, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValue22, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValue21, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tDepth2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tDepth1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValueD2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValueD1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValue2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tValue1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lsParameter3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lsParameter2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lsParameter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Graph2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Graph3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'sTV
		'
		Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
		Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.sTV.Enabled = False
		Me.sTV.Location = New System.Drawing.Point(15, 10)
		Me.sTV.Name = "sTV"
		Me.sTV.Size = New System.Drawing.Size(224, 183)
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sGraph, Me.sTV})
		Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
		Me.ShapeContainer1.TabIndex = 0
		Me.ShapeContainer1.TabStop = False
		'
		'sGraph
		'
		Me.sGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.sGraph.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
		Me.sGraph.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.sGraph.Enabled = False
		Me.sGraph.Location = New System.Drawing.Point(252, 10)
		Me.sGraph.Name = "sGraph"
		Me.sGraph.Size = New System.Drawing.Size(754, 505)
		'
		'pFilter
		'
		Me.pFilter.Controls.Add(Me.cViewS)
		Me.pFilter.Controls.Add(Me.Label9)
		Me.pFilter.Controls.Add(Me.Label8)
		Me.pFilter.Controls.Add(Me.tValue32)
		Me.pFilter.Controls.Add(Me.tValue31)
		Me.pFilter.Controls.Add(Me.cRangeV3)
		Me.pFilter.Controls.Add(Me.Label7)
		Me.pFilter.Controls.Add(Me.tValue22)
		Me.pFilter.Controls.Add(Me.tValue21)
		Me.pFilter.Controls.Add(Me.cRangeV2)
		Me.pFilter.Controls.Add(Me.Label6)
		Me.pFilter.Controls.Add(Me.tDepth2)
		Me.pFilter.Controls.Add(Me.tDepth1)
		Me.pFilter.Controls.Add(Me.Label5)
		Me.pFilter.Controls.Add(Me.tValueD2)
		Me.pFilter.Controls.Add(Me.tValueD1)
		Me.pFilter.Controls.Add(Me.cRangeD)
		Me.pFilter.Controls.Add(Me.Label4)
		Me.pFilter.Controls.Add(Me.tValue2)
		Me.pFilter.Controls.Add(Me.tValue1)
		Me.pFilter.Controls.Add(Me.cRangeV)
		Me.pFilter.Controls.Add(Me.lsParameter3)
		Me.pFilter.Controls.Add(Me.Label3)
		Me.pFilter.Controls.Add(Me.lsParameter2)
		Me.pFilter.Controls.Add(Me.Label1)
		Me.pFilter.Controls.Add(Me.lsParameter)
		Me.pFilter.Controls.Add(Me.Label2)
		Me.pFilter.Location = New System.Drawing.Point(15, 199)
		Me.pFilter.Name = "pFilter"
		Me.pFilter.Size = New System.Drawing.Size(225, 317)
		Me.pFilter.TabIndex = 41
		'
		'cViewS
		'
		Me.cViewS.AutoSize = True
		Me.cViewS.Checked = True
		Me.cViewS.CheckState = System.Windows.Forms.CheckState.Checked
		Me.cViewS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cViewS.Location = New System.Drawing.Point(0, 303)
		Me.cViewS.Name = "cViewS"
		Me.cViewS.Size = New System.Drawing.Size(129, 17)
		Me.cViewS.TabIndex = 18
		Me.cViewS.Text = "View Stratification"
		Me.cViewS.UseVisualStyleBackColor = True
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(-3, 261)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(120, 13)
		Me.Label9.TabIndex = 68
		Me.Label9.Text = "Metalimnion Depth :"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(105, 193)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(17, 13)
		Me.Label8.TabIndex = 67
		Me.Label8.Text = "to"
		'
		'tValue32
		'
		Me.tValue32.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValue32.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValue32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValue32.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValue32.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue32.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue32.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValue32.EmptyAsNull = True
		Me.tValue32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValue32.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.tValue32.Location = New System.Drawing.Point(125, 189)
		Me.tValue32.Name = "tValue32"
		Me.tValue32.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValue32.Size = New System.Drawing.Size(100, 22)
		Me.tValue32.TabIndex = 12
		Me.tValue32.Tag = Nothing
		Me.tValue32.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'tValue31
		'
		Me.tValue31.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValue31.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValue31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValue31.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValue31.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue31.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue31.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValue31.EmptyAsNull = True
		Me.tValue31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValue31.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.tValue31.Location = New System.Drawing.Point(0, 189)
		Me.tValue31.Name = "tValue31"
		Me.tValue31.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValue31.Size = New System.Drawing.Size(100, 22)
		Me.tValue31.TabIndex = 11
		Me.tValue31.Tag = Nothing
		Me.tValue31.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'cRangeV3
		'
		Me.cRangeV3.AutoSize = True
		Me.cRangeV3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cRangeV3.Location = New System.Drawing.Point(0, 170)
		Me.cRangeV3.Name = "cRangeV3"
		Me.cRangeV3.Size = New System.Drawing.Size(211, 17)
		Me.cRangeV3.TabIndex = 10
		Me.cRangeV3.Text = "Sample Parameter Value Range :"
		Me.cRangeV3.UseVisualStyleBackColor = True
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Location = New System.Drawing.Point(105, 148)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(17, 13)
		Me.Label7.TabIndex = 63
		Me.Label7.Text = "to"
		'
		'tValue22
		'
		Me.tValue22.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValue22.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValue22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValue22.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValue22.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue22.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue22.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValue22.EmptyAsNull = True
		Me.tValue22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValue22.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.tValue22.Location = New System.Drawing.Point(125, 144)
		Me.tValue22.Name = "tValue22"
		Me.tValue22.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValue22.Size = New System.Drawing.Size(100, 22)
		Me.tValue22.TabIndex = 9
		Me.tValue22.Tag = Nothing
		Me.tValue22.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'tValue21
		'
		Me.tValue21.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValue21.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValue21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValue21.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValue21.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue21.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue21.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValue21.EmptyAsNull = True
		Me.tValue21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValue21.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.tValue21.Location = New System.Drawing.Point(0, 144)
		Me.tValue21.Name = "tValue21"
		Me.tValue21.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValue21.Size = New System.Drawing.Size(100, 22)
		Me.tValue21.TabIndex = 8
		Me.tValue21.Tag = Nothing
		Me.tValue21.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'cRangeV2
		'
		Me.cRangeV2.AutoSize = True
		Me.cRangeV2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cRangeV2.Location = New System.Drawing.Point(0, 125)
		Me.cRangeV2.Name = "cRangeV2"
		Me.cRangeV2.Size = New System.Drawing.Size(176, 17)
		Me.cRangeV2.TabIndex = 7
		Me.cRangeV2.Text = "Parameter 2 Value Range :"
		Me.cRangeV2.UseVisualStyleBackColor = True
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(105, 281)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(17, 13)
		Me.Label6.TabIndex = 59
		Me.Label6.Text = "to"
		'
		'tDepth2
		'
		Me.tDepth2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tDepth2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tDepth2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tDepth2.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tDepth2.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tDepth2.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tDepth2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tDepth2.EmptyAsNull = True
		Me.tDepth2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tDepth2.Location = New System.Drawing.Point(125, 277)
		Me.tDepth2.Name = "tDepth2"
		Me.tDepth2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tDepth2.Size = New System.Drawing.Size(100, 22)
		Me.tDepth2.TabIndex = 17
		Me.tDepth2.Tag = Nothing
		Me.tDepth2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'tDepth1
		'
		Me.tDepth1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tDepth1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tDepth1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tDepth1.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tDepth1.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tDepth1.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tDepth1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tDepth1.EmptyAsNull = True
		Me.tDepth1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tDepth1.Location = New System.Drawing.Point(0, 277)
		Me.tDepth1.Name = "tDepth1"
		Me.tDepth1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tDepth1.Size = New System.Drawing.Size(100, 22)
		Me.tDepth1.TabIndex = 16
		Me.tDepth1.Tag = Nothing
		Me.tDepth1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(105, 238)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(17, 13)
		Me.Label5.TabIndex = 54
		Me.Label5.Text = "to"
		'
		'tValueD2
		'
		Me.tValueD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValueD2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValueD2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValueD2.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValueD2.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValueD2.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValueD2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValueD2.EmptyAsNull = True
		Me.tValueD2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValueD2.Location = New System.Drawing.Point(125, 234)
		Me.tValueD2.Name = "tValueD2"
		Me.tValueD2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValueD2.Size = New System.Drawing.Size(100, 22)
		Me.tValueD2.TabIndex = 15
		Me.tValueD2.Tag = Nothing
		Me.tValueD2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'tValueD1
		'
		Me.tValueD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValueD1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValueD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValueD1.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValueD1.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValueD1.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValueD1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValueD1.EmptyAsNull = True
		Me.tValueD1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValueD1.Location = New System.Drawing.Point(0, 234)
		Me.tValueD1.Name = "tValueD1"
		Me.tValueD1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValueD1.Size = New System.Drawing.Size(100, 22)
		Me.tValueD1.TabIndex = 14
		Me.tValueD1.Tag = Nothing
		Me.tValueD1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'cRangeD
		'
		Me.cRangeD.AutoSize = True
		Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cRangeD.Location = New System.Drawing.Point(0, 215)
		Me.cRangeD.Name = "cRangeD"
		Me.cRangeD.Size = New System.Drawing.Size(105, 17)
		Me.cRangeD.TabIndex = 13
		Me.cRangeD.Text = "Depth Range :"
		Me.cRangeD.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(105, 103)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(17, 13)
		Me.Label4.TabIndex = 50
		Me.Label4.Text = "to"
		'
		'tValue2
		'
		Me.tValue2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValue2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValue2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValue2.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValue2.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue2.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValue2.EmptyAsNull = True
		Me.tValue2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValue2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.tValue2.Location = New System.Drawing.Point(125, 99)
		Me.tValue2.Name = "tValue2"
		Me.tValue2.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValue2.Size = New System.Drawing.Size(100, 22)
		Me.tValue2.TabIndex = 6
		Me.tValue2.Tag = Nothing
		Me.tValue2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'tValue1
		'
		Me.tValue1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.tValue1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.tValue1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.tValue1.Calculator.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.tValue1.Calculator.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue1.Calculator.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		Me.tValue1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
		Me.tValue1.EmptyAsNull = True
		Me.tValue1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.tValue1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.tValue1.Location = New System.Drawing.Point(0, 99)
		Me.tValue1.Name = "tValue1"
		Me.tValue1.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
		Me.tValue1.Size = New System.Drawing.Size(100, 22)
		Me.tValue1.TabIndex = 5
		Me.tValue1.Tag = Nothing
		Me.tValue1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'cRangeV
		'
		Me.cRangeV.AutoSize = True
		Me.cRangeV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cRangeV.Location = New System.Drawing.Point(0, 80)
		Me.cRangeV.Name = "cRangeV"
		Me.cRangeV.Size = New System.Drawing.Size(176, 17)
		Me.cRangeV.TabIndex = 4
		Me.cRangeV.Text = "Parameter 1 Value Range :"
		Me.cRangeV.UseVisualStyleBackColor = True
		'
		'lsParameter3
		'
		Me.lsParameter3.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
		Me.lsParameter3.Caption = ""
		Me.lsParameter3.CaptionHeight = 17
		Me.lsParameter3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.lsParameter3.ColumnCaptionHeight = 17
		Me.lsParameter3.ColumnFooterHeight = 17
		Me.lsParameter3.ColumnHeaders = False
		Me.lsParameter3.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
		Me.lsParameter3.ContentHeight = 16
		Me.lsParameter3.DeadAreaBackColor = System.Drawing.Color.Empty
		Me.lsParameter3.DisplayMember = "CategoryDN"
		Me.lsParameter3.DropdownPosition = C1.Win.C1List.DropdownPositionEnum.UseOnlyAvailableSpace
		Me.lsParameter3.DropDownWidth = 300
		Me.lsParameter3.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.lsParameter3.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lsParameter3.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.lsParameter3.EditorHeight = 16
		Me.lsParameter3.ExtendRightColumn = True
		Me.lsParameter3.Images.Add(CType(resources.GetObject("lsParameter3.Images"), System.Drawing.Image))
		Me.lsParameter3.ItemHeight = 17
		Me.lsParameter3.Location = New System.Drawing.Point(85, 54)
		Me.lsParameter3.MatchEntryTimeout = CType(2000, Long)
		Me.lsParameter3.MaxDropDownItems = CType(15, Short)
		Me.lsParameter3.MaxLength = 32767
		Me.lsParameter3.MouseCursor = System.Windows.Forms.Cursors.Default
		Me.lsParameter3.Name = "lsParameter3"
		Me.lsParameter3.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
		Me.lsParameter3.RowSubDividerColor = System.Drawing.Color.DarkGray
		Me.lsParameter3.Size = New System.Drawing.Size(140, 22)
		Me.lsParameter3.TabIndex = 3
		Me.lsParameter3.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
		Me.lsParameter3.PropBag = resources.GetString("lsParameter3.PropBag")
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(-3, 58)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(84, 13)
		Me.Label3.TabIndex = 45
		Me.Label3.Text = "Sample Prm. :"
		'
		'lsParameter2
		'
		Me.lsParameter2.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
		Me.lsParameter2.Caption = ""
		Me.lsParameter2.CaptionHeight = 17
		Me.lsParameter2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.lsParameter2.ColumnCaptionHeight = 17
		Me.lsParameter2.ColumnFooterHeight = 17
		Me.lsParameter2.ColumnHeaders = False
		Me.lsParameter2.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
		Me.lsParameter2.ContentHeight = 16
		Me.lsParameter2.DataMode = C1.Win.C1List.DataModeEnum.AddItem
		Me.lsParameter2.DeadAreaBackColor = System.Drawing.Color.Empty
		Me.lsParameter2.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.lsParameter2.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lsParameter2.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.lsParameter2.EditorHeight = 16
		Me.lsParameter2.ExtendRightColumn = True
		Me.lsParameter2.Images.Add(CType(resources.GetObject("lsParameter2.Images"), System.Drawing.Image))
		Me.lsParameter2.ItemHeight = 17
		Me.lsParameter2.Location = New System.Drawing.Point(85, 27)
		Me.lsParameter2.MatchEntryTimeout = CType(2000, Long)
		Me.lsParameter2.MaxDropDownItems = CType(15, Short)
		Me.lsParameter2.MaxLength = 32767
		Me.lsParameter2.MouseCursor = System.Windows.Forms.Cursors.Default
		Me.lsParameter2.Name = "lsParameter2"
		Me.lsParameter2.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
		Me.lsParameter2.RowSubDividerColor = System.Drawing.Color.DarkGray
		Me.lsParameter2.Size = New System.Drawing.Size(140, 22)
		Me.lsParameter2.TabIndex = 2
		Me.lsParameter2.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
		Me.lsParameter2.PropBag = resources.GetString("lsParameter2.PropBag")
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(-3, 31)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(84, 13)
		Me.Label1.TabIndex = 43
		Me.Label1.Text = "Parameter 2 :"
		'
		'lsParameter
		'
		Me.lsParameter.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
		Me.lsParameter.Caption = ""
		Me.lsParameter.CaptionHeight = 17
		Me.lsParameter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.lsParameter.ColumnCaptionHeight = 17
		Me.lsParameter.ColumnFooterHeight = 17
		Me.lsParameter.ColumnHeaders = False
		Me.lsParameter.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
		Me.lsParameter.ContentHeight = 16
		Me.lsParameter.DataMode = C1.Win.C1List.DataModeEnum.AddItem
		Me.lsParameter.DeadAreaBackColor = System.Drawing.Color.Empty
		Me.lsParameter.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.lsParameter.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lsParameter.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.lsParameter.EditorHeight = 16
		Me.lsParameter.ExtendRightColumn = True
		Me.lsParameter.Images.Add(CType(resources.GetObject("lsParameter.Images"), System.Drawing.Image))
		Me.lsParameter.ItemHeight = 17
		Me.lsParameter.Location = New System.Drawing.Point(85, 0)
		Me.lsParameter.MatchEntryTimeout = CType(2000, Long)
		Me.lsParameter.MaxDropDownItems = CType(15, Short)
		Me.lsParameter.MaxLength = 32767
		Me.lsParameter.MouseCursor = System.Windows.Forms.Cursors.Default
		Me.lsParameter.Name = "lsParameter"
		Me.lsParameter.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
		Me.lsParameter.RowSubDividerColor = System.Drawing.Color.DarkGray
		Me.lsParameter.Size = New System.Drawing.Size(140, 22)
		Me.lsParameter.TabIndex = 1
		Me.lsParameter.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
		Me.lsParameter.PropBag = resources.GetString("lsParameter.PropBag")
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(-3, 4)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(84, 13)
		Me.Label2.TabIndex = 41
		Me.Label2.Text = "Parameter 1 :"
		'
		'TV
		'
		Me.TV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.TV.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.TV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.TV.HideSelection = False
		Me.TV.HotTracking = True
		Me.TV.ImageIndex = 0
		Me.TV.ImageList = Me.IL
		Me.TV.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
		Me.TV.Location = New System.Drawing.Point(16, 12)
		Me.TV.Name = "TV"
		Me.TV.SelectedImageIndex = 0
		Me.TV.Size = New System.Drawing.Size(223, 180)
		Me.TV.TabIndex = 0
		'
		'IL
		'
		Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.IL.TransparentColor = System.Drawing.Color.Transparent
		Me.IL.Images.SetKeyName(0, "Item Project.BMP")
		Me.IL.Images.SetKeyName(1, "Item Station.BMP")
		Me.IL.Images.SetKeyName(2, "Item Calendar.BMP")
		'
		'dColor
		'
		Me.dColor.FullOpen = True
		'
		'bView
		'
		Me.bView.Location = New System.Drawing.Point(15, 525)
		Me.bView.Name = "bView"
		Me.bView.Size = New System.Drawing.Size(225, 25)
		Me.bView.TabIndex = 19
		Me.bView.Text = "View Graph"
		Me.bView.UseVisualStyleBackColor = True
		Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'bChangeColor
		'
		Me.bChangeColor.Enabled = False
		Me.bChangeColor.Location = New System.Drawing.Point(464, 525)
		Me.bChangeColor.Name = "bChangeColor"
		Me.bChangeColor.Size = New System.Drawing.Size(110, 25)
		Me.bChangeColor.TabIndex = 22
		Me.bChangeColor.Text = "Change Color"
		Me.bChangeColor.UseVisualStyleBackColor = True
		Me.bChangeColor.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'bExport
		'
		Me.bExport.Enabled = False
		Me.bExport.Location = New System.Drawing.Point(252, 525)
		Me.bExport.Name = "bExport"
		Me.bExport.Size = New System.Drawing.Size(100, 25)
		Me.bExport.TabIndex = 20
		Me.bExport.Text = "Export"
		Me.bExport.UseVisualStyleBackColor = True
		Me.bExport.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'bSaveGraph
		'
		Me.bSaveGraph.Enabled = False
		Me.bSaveGraph.Location = New System.Drawing.Point(358, 525)
		Me.bSaveGraph.Name = "bSaveGraph"
		Me.bSaveGraph.Size = New System.Drawing.Size(100, 25)
		Me.bSaveGraph.TabIndex = 21
		Me.bSaveGraph.Text = "Save As Image"
		Me.bSaveGraph.UseVisualStyleBackColor = True
		Me.bSaveGraph.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'bClose
		'
		Me.bClose.Location = New System.Drawing.Point(907, 525)
		Me.bClose.Name = "bClose"
		Me.bClose.Size = New System.Drawing.Size(100, 25)
		Me.bClose.TabIndex = 25
		Me.bClose.Text = "Close"
		Me.bClose.UseVisualStyleBackColor = True
		Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'Graph
		'
		Me.Graph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
		Me.Graph.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.Graph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.Graph.Location = New System.Drawing.Point(252, 10)
		Me.Graph.Name = "Graph"
		Me.Graph.PropBag = resources.GetString("Graph.PropBag")
		Me.Graph.Size = New System.Drawing.Size(755, 506)
		Me.Graph.TabIndex = 48
		Me.Graph.Visible = False
		'
		'Graph2
		'
		Me.Graph2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.Graph2.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.Graph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.Graph2.Location = New System.Drawing.Point(252, 241)
		Me.Graph2.Name = "Graph2"
		Me.Graph2.PropBag = resources.GetString("Graph2.PropBag")
		Me.Graph2.Size = New System.Drawing.Size(755, 275)
		Me.Graph2.TabIndex = 49
		Me.Graph2.Visible = False
		'
		'Graph3
		'
		Me.Graph3.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.Graph3.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.Graph3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.Graph3.Location = New System.Drawing.Point(252, 241)
		Me.Graph3.Name = "Graph3"
		Me.Graph3.PropBag = resources.GetString("Graph3.PropBag")
		Me.Graph3.Size = New System.Drawing.Size(755, 275)
		Me.Graph3.TabIndex = 50
		Me.Graph3.Visible = False
		'
		'bSaveStratification
		'
		Me.bSaveStratification.Enabled = False
		Me.bSaveStratification.Location = New System.Drawing.Point(686, 525)
		Me.bSaveStratification.Name = "bSaveStratification"
		Me.bSaveStratification.Size = New System.Drawing.Size(175, 25)
		Me.bSaveStratification.TabIndex = 24
		Me.bSaveStratification.Text = "Save Adjusted Stratification"
		Me.bSaveStratification.UseVisualStyleBackColor = True
		Me.bSaveStratification.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'bSaveColor
		'
		Me.bSaveColor.Enabled = False
		Me.bSaveColor.Location = New System.Drawing.Point(580, 525)
		Me.bSaveColor.Name = "bSaveColor"
		Me.bSaveColor.Size = New System.Drawing.Size(100, 25)
		Me.bSaveColor.TabIndex = 23
		Me.bSaveColor.Text = "Save Color"
		Me.bSaveColor.UseVisualStyleBackColor = True
		Me.bSaveColor.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
		'
		'fGraphP
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1020, 555)
		Me.Controls.Add(Me.bSaveColor)
		Me.Controls.Add(Me.bSaveStratification)
		Me.Controls.Add(Me.pFilter)
		Me.Controls.Add(Me.Graph3)
		Me.Controls.Add(Me.Graph2)
		Me.Controls.Add(Me.Graph)
		Me.Controls.Add(Me.bClose)
		Me.Controls.Add(Me.bSaveGraph)
		Me.Controls.Add(Me.bExport)
		Me.Controls.Add(Me.bChangeColor)
		Me.Controls.Add(Me.bView)
		Me.Controls.Add(Me.TV)
		Me.Controls.Add(Me.ShapeContainer1)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Name = "fGraphP"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Graph (Field)"
		Me.pFilter.ResumeLayout(False)
		Me.pFilter.PerformLayout()
		CType(Me.tValue32, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValue31, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValue22, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValue21, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tDepth2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tDepth1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValueD2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValueD1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValue2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tValue1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lsParameter3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lsParameter2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.lsParameter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Graph2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Graph3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
