<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDatabaseS
    Inherits C1.Win.C1Ribbon.C1RibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDatabaseS))
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gDataP = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bDelete = New C1.Win.C1Input.C1Button()
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape2.Enabled = False
        Me.RectangleShape2.Location = New System.Drawing.Point(15, 60)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(239, 309)
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.RectangleShape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape1.CornerRadius = 3
        Me.RectangleShape1.Enabled = False
        Me.RectangleShape1.Location = New System.Drawing.Point(15, 10)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(845, 40)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape3, Me.RectangleShape1, Me.RectangleShape2})
        Me.ShapeContainer1.Size = New System.Drawing.Size(876, 381)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape3
        '
        Me.RectangleShape3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape3.Enabled = False
        Me.RectangleShape3.Location = New System.Drawing.Point(267, 60)
        Me.RectangleShape3.Name = "RectangleShape3"
        Me.RectangleShape3.Size = New System.Drawing.Size(593, 275)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please add stations to the list below"
        '
        'gDataP
        '
        Me.gDataP.AllowColMove = False
        Me.gDataP.AllowColSelect = False
        Me.gDataP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataP.AllowUpdate = False
        Me.gDataP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataP.CaptionHeight = 17
        Me.gDataP.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataP.Images.Add(CType(resources.GetObject("gDataP.Images"), System.Drawing.Image))
        Me.gDataP.Location = New System.Drawing.Point(16, 61)
        Me.gDataP.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataP.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.gDataP.Name = "gDataP"
        Me.gDataP.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataP.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataP.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataP.PrintInfo.PageSettings = CType(resources.GetObject("gDataP.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataP.PropBag = resources.GetString("gDataP.PropBag")
        Me.gDataP.RecordSelectorWidth = 20
        Me.gDataP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gDataP.RowHeight = 17
        Me.gDataP.Size = New System.Drawing.Size(238, 308)
        Me.gDataP.TabIndex = 0
        Me.gDataP.Text = "C1TrueDBGrid1"
        '
        'gData
        '
        Me.gData.AllowAddNew = True
        Me.gData.AllowColMove = False
        Me.gData.AllowColSelect = False
        Me.gData.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gData.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gData.CaptionHeight = 17
        Me.gData.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gData.Images.Add(CType(resources.GetObject("gData.Images"), System.Drawing.Image))
        Me.gData.Location = New System.Drawing.Point(268, 61)
        Me.gData.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gData.Name = "gData"
        Me.gData.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gData.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gData.PreviewInfo.ZoomFactor = 75.0R
        Me.gData.PrintInfo.PageSettings = CType(resources.GetObject("gData.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gData.PropBag = resources.GetString("gData.PropBag")
        Me.gData.RecordSelectorWidth = 20
        Me.gData.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gData.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gData.RowHeight = 17
        Me.gData.Size = New System.Drawing.Size(592, 274)
        Me.gData.TabIndex = 1
        Me.gData.Text = "C1TrueDBGrid1"
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(726, 345)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(135, 25)
        Me.bClose.TabIndex = 4
        Me.bClose.Text = "Finish && Continue Later"
        Me.bClose.UseVisualStyleBackColor = True
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(267, 345)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(135, 25)
        Me.bSave.TabIndex = 2
        Me.bSave.Text = "Save && Continue"
        Me.bSave.UseVisualStyleBackColor = True
        '
        'bDelete
        '
        Me.bDelete.Location = New System.Drawing.Point(408, 345)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(135, 25)
        Me.bDelete.TabIndex = 3
        Me.bDelete.Text = "Delete Rows"
        Me.bDelete.UseVisualStyleBackColor = True
        Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fDatabaseS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(876, 381)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.gDataP)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fDatabaseS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Database By Wizard: Step 2"
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gDataP As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bDelete As C1.Win.C1Input.C1Button
End Class
