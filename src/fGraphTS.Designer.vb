<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fGraphTS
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
        Me.components = New System.ComponentModel.Container()
        Me.lsGroup = New C1.Win.C1List.C1Combo()
        Me.cGroup = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sGraph = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Graph = New C1.Win.C1Chart.C1Chart()
        Me.pFilter = New System.Windows.Forms.Panel()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.tvP = New System.Windows.Forms.TreeView()
        Me.cStratification = New System.Windows.Forms.CheckBox()
        Me.lsStratification = New C1.Win.C1List.C1Combo()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.cRangeV = New System.Windows.Forms.CheckBox()
        Me.tValue1 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tValue2 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lsTimeU = New C1.Win.C1List.C1Combo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lsDegree = New C1.Win.C1List.C1Combo()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.bView = New C1.Win.C1Input.C1Button()
        Me.bExport = New C1.Win.C1Input.C1Button()
        Me.bSaveGraph = New C1.Win.C1Input.C1Button()
        Me.bChangeColor = New C1.Win.C1Input.C1Button()
        Me.bSaveColor = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsStratification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tValue1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tValue2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDegree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lsGroup
        '
        Me.lsGroup.ColumnHeaders = False
        Me.lsGroup.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsGroup.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsGroup.Location = New System.Drawing.Point(85, 10)
        Me.lsGroup.Name = "lsGroup"
        Me.lsGroup.Size = New System.Drawing.Size(155, 22)
        Me.lsGroup.TabIndex = 1
        Me.lsGroup.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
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
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sTV, Me.sGraph})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 37)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(224, 125)
        '
        'sGraph
        '
        Me.sGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sGraph.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sGraph.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sGraph.Enabled = False
        Me.sGraph.Location = New System.Drawing.Point(252, 10)
        Me.sGraph.Name = "sGraph"
        Me.sGraph.Size = New System.Drawing.Size(753, 505)
        '
        'Graph
        '
        Me.Graph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Graph.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph.Location = New System.Drawing.Point(252, 10)
        Me.Graph.Name = "Graph"
        Me.Graph.PropBag = "<Chart><Legend Visible=""False"" /><Area X=""0"" Y=""74"" /><Group Series=""1"" Trends=""1"" />" & _
            "<Label Name=""Y"" Text="""" X=""12"" Y=""150"" Rotation=""Rotate270"" Compass=""South"" /><Label Name=""X"" Text="""" X=""150"" Y=""487"" />" & _
            "<Label Name=""Project"" Text=""Project :"" X=""10"" Y=""45"" /><Label Name=""ProjectV"" Text="""" X=""100"" Y=""45"" />" & _
            "<Label Name=""Station"" Text=""Station :"" X=""10"" Y=""62"" /><Label Name=""StationV"" Text="""" X=""100"" Y=""62"" />" & _
            "<Label Name=""RegressionF"" Text=""Regression Function :"" X=""10"" Y=""62"" /><Label Name=""RegressionFV0"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFV1"" Text="""" X=""165"" Y=""62"" />" & _
            "<Label Name=""RegressionFV2"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX2"" Text=""2"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV3"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX3"" Text=""3"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV4"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX4"" Text=""4"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV5"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX5"" Text=""5"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV6"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX6"" Text=""6"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV7"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX7"" Text=""7"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV8"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX8"" Text=""8"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV9"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX9"" Text=""9"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionFV10"" Text="""" X=""165"" Y=""62"" /><Label Name=""RegressionFVX10"" Text=""10"" X=""0"" Y=""60"" Size=""6"" Visible=""False"" />" & _
            "<Label Name=""RegressionC"" Text=""Coefficient of Determination :"" X=""10"" Y=""79"" /><Label Name=""RegressionC2"" Text="""" X=""0"" Y=""76"" /><Label Name=""RegressionCV"" Text="""" X=""215"" Y=""79"" />" & _
            "<Label Name=""Stratification"" Text=""Stratification :"" X=""10"" Y=""96"" /><Label Name=""StratificationV"" Text="""" X=""100"" Y=""96"" /></Chart>"
        Me.Graph.Size = New System.Drawing.Size(754, 506)
        Me.Graph.TabIndex = 51
        Me.Graph.Visible = False
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.Label6)
        Me.pFilter.Controls.Add(Me.tvP)
        Me.pFilter.Controls.Add(Me.cStratification)
        Me.pFilter.Controls.Add(Me.lsStratification)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.cRangeV)
        Me.pFilter.Controls.Add(Me.tValue1)
        Me.pFilter.Controls.Add(Me.Label4)
        Me.pFilter.Controls.Add(Me.tValue2)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Controls.Add(Me.lsTimeU)
        Me.pFilter.Controls.Add(Me.Label5)
        Me.pFilter.Controls.Add(Me.lsDegree)
        Me.pFilter.Controls.Add(Me.ShapeContainer2)
        Me.pFilter.Location = New System.Drawing.Point(15, 215)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 300)
        Me.pFilter.TabIndex = 53
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(-3, -3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.Text = "Parameter :"
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(225, 300)
        Me.ShapeContainer2.TabIndex = 60
        Me.ShapeContainer2.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape1.Enabled = False
        Me.RectangleShape1.Location = New System.Drawing.Point(0, 13)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(224, 115)
        '
        'tvP
        '
        Me.tvP.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tvP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tvP.HideSelection = False
        Me.tvP.HotTracking = True
        Me.tvP.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tvP.Location = New System.Drawing.Point(1, 15)
        Me.tvP.Name = "tvP"
        Me.tvP.Size = New System.Drawing.Size(223, 112)
        Me.tvP.TabIndex = 3
        '
        'cStratification
        '
        Me.cStratification.AutoSize = True
        Me.cStratification.Enabled = False
        Me.cStratification.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cStratification.Location = New System.Drawing.Point(0, 253)
        Me.cStratification.Name = "cStratification"
        Me.cStratification.Size = New System.Drawing.Size(106, 17)
        Me.cStratification.TabIndex = 11
        Me.cStratification.Text = "Stratification :"
        Me.cStratification.UseVisualStyleBackColor = True
        '
        'lsStratification
        '
        Me.lsStratification.ColumnHeaders = False
        Me.lsStratification.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsStratification.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsStratification.Enabled = False
        Me.lsStratification.Location = New System.Drawing.Point(125, 250)
        Me.lsStratification.Name = "lsStratification"
        Me.lsStratification.Size = New System.Drawing.Size(100, 22)
        Me.lsStratification.TabIndex = 12
        Me.lsStratification.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 133)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 4
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'lsDate1
        '
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.Location = New System.Drawing.Point(0, 152)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 5
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.Text = "to"
        '
        'lsDate2
        '
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.Location = New System.Drawing.Point(125, 152)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 6
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'cRangeV
        '
        Me.cRangeV.AutoSize = True
        Me.cRangeV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeV.Location = New System.Drawing.Point(0, 177)
        Me.cRangeV.Name = "cRangeV"
        Me.cRangeV.Size = New System.Drawing.Size(102, 17)
        Me.cRangeV.TabIndex = 7
        Me.cRangeV.Text = "Value Range :"
        Me.cRangeV.UseVisualStyleBackColor = True
        '
        'tValue1
        '
        Me.tValue1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tValue1.EmptyAsNull = True
        Me.tValue1.Location = New System.Drawing.Point(0, 196)
        Me.tValue1.Name = "tValue1"
        Me.tValue1.Size = New System.Drawing.Size(100, 22)
        Me.tValue1.TabIndex = 8
        Me.tValue1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(105, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.Text = "to"
        '
        'tValue2
        '
        Me.tValue2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tValue2.EmptyAsNull = True
        Me.tValue2.Location = New System.Drawing.Point(125, 196)
        Me.tValue2.Name = "tValue2"
        Me.tValue2.Size = New System.Drawing.Size(100, 22)
        Me.tValue2.TabIndex = 9
        Me.tValue2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 227)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.Text = "Average By :"
        '
        'lsTimeU
        '
        Me.lsTimeU.ColumnHeaders = False
        Me.lsTimeU.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsTimeU.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsTimeU.Location = New System.Drawing.Point(125, 223)
        Me.lsTimeU.Name = "lsTimeU"
        Me.lsTimeU.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeU.TabIndex = 10
        Me.lsTimeU.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-3, 281)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.Text = "Degree :"
        '
        'lsDegree
        '
        Me.lsDegree.ColumnHeaders = False
        Me.lsDegree.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsDegree.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsDegree.Location = New System.Drawing.Point(125, 277)
        Me.lsDegree.Name = "lsDegree"
        Me.lsDegree.Size = New System.Drawing.Size(100, 22)
        Me.lsDegree.TabIndex = 12
        Me.lsDegree.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'TV
        '
        Me.TV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV.CheckBoxes = True
        Me.TV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.TV.HideSelection = False
        Me.TV.HotTracking = True
        Me.TV.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TV.Location = New System.Drawing.Point(16, 39)
        Me.TV.Name = "TV"
        Me.TV.Size = New System.Drawing.Size(223, 122)
        Me.TV.TabIndex = 2
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 17
        Me.bView.Text = "View Graph"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'bExport
        '
        Me.bExport.Enabled = False
        Me.bExport.Location = New System.Drawing.Point(252, 525)
        Me.bExport.Name = "bExport"
        Me.bExport.Size = New System.Drawing.Size(100, 25)
        Me.bExport.TabIndex = 18
        Me.bExport.Text = "Export"
        Me.bExport.UseVisualStyleBackColor = True
        Me.bExport.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'bSaveGraph
        '
        Me.bSaveGraph.Enabled = False
        Me.bSaveGraph.Location = New System.Drawing.Point(358, 525)
        Me.bSaveGraph.Name = "bSaveGraph"
        Me.bSaveGraph.Size = New System.Drawing.Size(100, 25)
        Me.bSaveGraph.TabIndex = 19
        Me.bSaveGraph.Text = "Save As Image"
        Me.bSaveGraph.UseVisualStyleBackColor = True
        Me.bSaveGraph.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'bChangeColor
        '
        Me.bChangeColor.Enabled = False
        Me.bChangeColor.Location = New System.Drawing.Point(464, 525)
        Me.bChangeColor.Name = "bChangeColor"
        Me.bChangeColor.Size = New System.Drawing.Size(100, 25)
        Me.bChangeColor.TabIndex = 20
        Me.bChangeColor.Text = "Change Color"
        Me.bChangeColor.UseVisualStyleBackColor = True
        Me.bChangeColor.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'bSaveColor
        '
        Me.bSaveColor.Enabled = False
        Me.bSaveColor.Location = New System.Drawing.Point(570, 525)
        Me.bSaveColor.Name = "bSaveColor"
        Me.bSaveColor.Size = New System.Drawing.Size(100, 25)
        Me.bSaveColor.TabIndex = 21
        Me.bSaveColor.Text = "Save Color"
        Me.bSaveColor.UseVisualStyleBackColor = True
        Me.bSaveColor.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 24
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'fGraphTS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bSaveColor)
        Me.Controls.Add(Me.bChangeColor)
        Me.Controls.Add(Me.bSaveGraph)
        Me.Controls.Add(Me.bExport)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "fGraphTS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Graph (Seasonal Trend)"
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsStratification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tValue1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tValue2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDegree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sGraph As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents tvP As System.Windows.Forms.TreeView
    Friend WithEvents cStratification As System.Windows.Forms.CheckBox
    Friend WithEvents lsStratification As C1.Win.C1List.C1Combo
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeV As System.Windows.Forms.CheckBox
    Friend WithEvents tValue1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tValue2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lsTimeU As C1.Win.C1List.C1Combo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lsDegree As C1.Win.C1List.C1Combo
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bChangeColor As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveColor As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
End Class
