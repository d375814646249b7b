<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProjectT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProjectT))
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sData = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sDataC = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sForm = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.gDataC = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.bRefresh = New C1.Win.C1Input.C1Button()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.bGenerate = New C1.Win.C1Input.C1Button()
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.dFile = New System.Windows.Forms.SaveFileDialog()
        CType(Me.gDataC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sData, Me.sDataC, Me.sForm})
        Me.ShapeContainer1.Size = New System.Drawing.Size(573, 560)
        Me.ShapeContainer1.TabIndex = 23
        Me.ShapeContainer1.TabStop = False
        '
        'sData
        '
        Me.sData.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sData.Enabled = False
        Me.sData.Location = New System.Drawing.Point(292, 10)
        Me.sData.Name = "sData"
        Me.sData.Size = New System.Drawing.Size(265, 505)
        '
        'sDataC
        '
        Me.sDataC.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataC.Enabled = False
        Me.sDataC.Location = New System.Drawing.Point(15, 10)
        Me.sDataC.Name = "sDataC"
        Me.sDataC.Size = New System.Drawing.Size(265, 505)
        '
        'sForm
        '
        Me.sForm.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sForm.Enabled = False
        Me.sForm.Location = New System.Drawing.Point(0, -1)
        Me.sForm.Name = "sForm"
        Me.sForm.Size = New System.Drawing.Size(572, 561)
        '
        'gDataC
        '
        Me.gDataC.AllowColMove = False
        Me.gDataC.AllowColSelect = False
        Me.gDataC.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataC.AlternatingRows = True
        Me.gDataC.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataC.CaptionHeight = 17
        Me.gDataC.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataC.Images.Add(CType(resources.GetObject("gDataC.Images"), System.Drawing.Image))
        Me.gDataC.Location = New System.Drawing.Point(16, 11)
        Me.gDataC.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataC.Name = "gDataC"
        Me.gDataC.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataC.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataC.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataC.PrintInfo.PageSettings = CType(resources.GetObject("gDataC.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataC.PropBag = resources.GetString("gDataC.PropBag")
        Me.gDataC.RecordSelectorWidth = 20
        Me.gDataC.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataC.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataC.RowHeight = 17
        Me.gDataC.Size = New System.Drawing.Size(264, 504)
        Me.gDataC.TabIndex = 0
        Me.gDataC.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'bRefresh
        '
        Me.bRefresh.Location = New System.Drawing.Point(383, 525)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(85, 25)
        Me.bRefresh.TabIndex = 4
        Me.bRefresh.Text = "Refresh"
        Me.bRefresh.UseVisualStyleBackColor = True
        Me.bRefresh.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(292, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(85, 25)
        Me.bSave.TabIndex = 3
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(474, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(84, 25)
        Me.bClose.TabIndex = 5
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bGenerate
        '
        Me.bGenerate.Location = New System.Drawing.Point(15, 525)
        Me.bGenerate.Name = "bGenerate"
        Me.bGenerate.Size = New System.Drawing.Size(266, 25)
        Me.bGenerate.TabIndex = 1
        Me.bGenerate.Text = "Generate Template"
        Me.bGenerate.UseVisualStyleBackColor = True
        Me.bGenerate.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'gData
        '
        Me.gData.AllowColMove = False
        Me.gData.AllowColSelect = False
        Me.gData.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gData.AlternatingRows = True
        Me.gData.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gData.CaptionHeight = 17
        Me.gData.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gData.Images.Add(CType(resources.GetObject("gData.Images"), System.Drawing.Image))
        Me.gData.Location = New System.Drawing.Point(293, 11)
        Me.gData.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gData.Name = "gData"
        Me.gData.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gData.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gData.PreviewInfo.ZoomFactor = 75.0R
        Me.gData.PrintInfo.PageSettings = CType(resources.GetObject("gData.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gData.PropBag = resources.GetString("gData.PropBag")
        Me.gData.RecordSelectorWidth = 20
        Me.gData.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gData.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gData.RowHeight = 17
        Me.gData.Size = New System.Drawing.Size(264, 504)
        Me.gData.TabIndex = 2
        Me.gData.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'dFile
        '
        Me.dFile.Filter = "MS Excel Files (*.xlsx)|*.XLSX"
        Me.dFile.OverwritePrompt = False
        Me.dFile.Title = "Saving Template"
        '
        'fProjectT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(573, 560)
        Me.Controls.Add(Me.gDataC)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.bGenerate)
        Me.Controls.Add(Me.bRefresh)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fProjectT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Template"
        CType(Me.gDataC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents gDataC As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents bRefresh As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bGenerate As C1.Win.C1Input.C1Button
    Friend WithEvents sForm As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents sDataC As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sData As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents dFile As System.Windows.Forms.SaveFileDialog
End Class
