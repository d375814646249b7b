<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fAnalysisT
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
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sGraph = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Graph = New C1.Win.C1Chart.C1Chart()
        Me.cGroup = New System.Windows.Forms.CheckBox()
        Me.lsGroup = New C1.Win.C1List.C1Combo()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.pFilter = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lsSD = New C1.Win.C1List.C1Combo()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lsChl = New C1.Win.C1List.C1Combo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lsTP = New C1.Win.C1List.C1Combo()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lsTimeI = New C1.Win.C1List.C1Combo()
        Me.bView = New C1.Win.C1Input.C1Button()
        Me.bExport = New C1.Win.C1Input.C1Button()
        Me.bSaveGraph = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsSD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsChl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTimeI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sTV, Me.sGraph})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 0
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
        Me.sTV.Size = New System.Drawing.Size(224, 186)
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
        Me.Graph.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Graph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph.Location = New System.Drawing.Point(252, 10)
        Me.Graph.Name = "Graph"
        Me.Graph.PropBag = "<Chart><Header Text=""Trophic State Index"" />" & _
            "<Label Name=""X"" Text="""" X=""150"" Y=""487"" /><Label Name=""Y"" Text=""Trophic State Index"" X=""12"" Y=""150"" Rotation=""Rotate270"" Compass=""South"" />" & _
            "<Zone Name=""O"" Visible=""False"" /><Zone Name=""M"" Visible=""False"" /><Zone Name=""E"" Visible=""False"" /><Zone Name=""H"" Visible=""False"" /></Chart>"
        Me.Graph.Size = New System.Drawing.Size(754, 506)
        Me.Graph.TabIndex = 11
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
        'lsGroup
        '
        Me.lsGroup.ColumnHeaders = False
        Me.lsGroup.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsGroup.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsGroup.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsGroup.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsGroup.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsGroup.Location = New System.Drawing.Point(85, 10)
        Me.lsGroup.Name = "lsGroup"
        Me.lsGroup.Size = New System.Drawing.Size(155, 22)
        Me.lsGroup.TabIndex = 1
        Me.lsGroup.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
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
        Me.TV.Size = New System.Drawing.Size(223, 183)
        Me.TV.TabIndex = 2
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.Label3)
        Me.pFilter.Controls.Add(Me.lsSD)
        Me.pFilter.Controls.Add(Me.Label4)
        Me.pFilter.Controls.Add(Me.lsChl)
        Me.pFilter.Controls.Add(Me.Label5)
        Me.pFilter.Controls.Add(Me.lsTP)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Controls.Add(Me.lsTimeI)
        Me.pFilter.Location = New System.Drawing.Point(15, 233)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 201)
        Me.pFilter.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-3, -3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Secchi Depth :"
        '
        'lsSD
        '
        Me.lsSD.ColumnHeaders = False
        Me.lsSD.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsSD.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsSD.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsSD.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsSD.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsSD.Location = New System.Drawing.Point(0, 13)
        Me.lsSD.Name = "lsSD"
        Me.lsSD.Size = New System.Drawing.Size(225, 22)
        Me.lsSD.TabIndex = 1
        Me.lsSD.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(-3, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Chlorophyll-a :"
        '
        'lsChl
        '
        Me.lsChl.ColumnHeaders = False
        Me.lsChl.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsChl.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsChl.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsChl.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsChl.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsChl.Location = New System.Drawing.Point(0, 57)
        Me.lsChl.Name = "lsChl"
        Me.lsChl.Size = New System.Drawing.Size(225, 22)
        Me.lsChl.TabIndex = 3
        Me.lsChl.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-3, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Total Phosphorus :"
        '
        'lsTP
        '
        Me.lsTP.ColumnHeaders = False
        Me.lsTP.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsTP.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsTP.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsTP.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsTP.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsTP.Location = New System.Drawing.Point(0, 101)
        Me.lsTP.Name = "lsTP"
        Me.lsTP.Size = New System.Drawing.Size(225, 22)
        Me.lsTP.TabIndex = 5
        Me.lsTP.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 132)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 6
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'lsDate1
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.Location = New System.Drawing.Point(0, 151)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 7
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "to"
        '
        'lsDate2
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.Location = New System.Drawing.Point(125, 151)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 9
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 182)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Time Label :"
        '
        'lsTimeI
        '
        Me.lsTimeI.ColumnHeaders = False
        Me.lsTimeI.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsTimeI.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsTimeI.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsTimeI.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsTimeI.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsTimeI.Location = New System.Drawing.Point(125, 178)
        Me.lsTimeI.Name = "lsTimeI"
        Me.lsTimeI.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeI.TabIndex = 11
        Me.lsTimeI.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 4
        Me.bView.Text = "View Graph"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bExport
        '
        Me.bExport.Enabled = False
        Me.bExport.Location = New System.Drawing.Point(252, 525)
        Me.bExport.Name = "bExport"
        Me.bExport.Size = New System.Drawing.Size(100, 25)
        Me.bExport.TabIndex = 5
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
        Me.bSaveGraph.TabIndex = 6
        Me.bSaveGraph.Text = "Save As Image"
        Me.bSaveGraph.UseVisualStyleBackColor = True
        Me.bSaveGraph.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(906, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 7
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fAnalysisT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bSaveGraph)
        Me.Controls.Add(Me.bExport)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "fAnalysisT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trophic State Index"
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsSD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsChl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTimeI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sGraph As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lsSD As C1.Win.C1List.C1Combo
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lsChl As C1.Win.C1List.C1Combo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lsTP As C1.Win.C1List.C1Combo
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lsTimeI As C1.Win.C1List.C1Combo
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
End Class
