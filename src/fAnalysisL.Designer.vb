<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fAnalysisL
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
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tvP = New System.Windows.Forms.TreeView()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lsTimeI = New C1.Win.C1List.C1Combo()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.bView = New C1.Win.C1Input.C1Button()
        Me.bExport = New C1.Win.C1Input.C1Button()
        Me.bSaveGraph = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Graph.PropBag = "<Chart><Header Text=""Loading"" />" & _
            "<Label Name=""X"" Text="""" X=""150"" Y=""487"" /><Label Name=""Y"" Text=""Load (kg/day)"" X=""12"" Y=""150"" Rotation=""Rotate270"" Compass=""South"" /></Chart>"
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
        Me.pFilter.Controls.Add(Me.Label6)
        Me.pFilter.Controls.Add(Me.tvP)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Controls.Add(Me.lsTimeI)
        Me.pFilter.Controls.Add(Me.ShapeContainer2)
        Me.pFilter.Location = New System.Drawing.Point(15, 233)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 257)
        Me.pFilter.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(-3, -3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Parameter :"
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
        Me.tvP.Size = New System.Drawing.Size(223, 167)
        Me.tvP.TabIndex = 1
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 188)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 2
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
        Me.lsDate1.Location = New System.Drawing.Point(0, 207)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 3
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 211)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 4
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
        Me.lsDate2.Location = New System.Drawing.Point(125, 207)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 5
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 238)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 6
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
        Me.lsTimeI.Location = New System.Drawing.Point(125, 234)
        Me.lsTimeI.Name = "lsTimeI"
        Me.lsTimeI.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeI.TabIndex = 7
        Me.lsTimeI.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(225, 257)
        Me.ShapeContainer2.TabIndex = 8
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
        Me.RectangleShape1.Size = New System.Drawing.Size(224, 170)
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
        'fAnalysisL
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
        Me.Name = "fAnalysisL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loading"
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tvP As System.Windows.Forms.TreeView
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lsTimeI As C1.Win.C1List.C1Combo
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveGraph As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
End Class
