<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDatabaseP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDatabaseP))
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Label1 = New System.Windows.Forms.Label
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.bSave = New C1.Win.C1Input.C1Button
        Me.bClose = New C1.Win.C1Input.C1Button
        Me.bDelete = New C1.Win.C1Input.C1Button
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape2, Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(722, 381)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape2.Enabled = False
        Me.RectangleShape2.Location = New System.Drawing.Point(15, 60)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(691, 275)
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
        Me.RectangleShape1.Size = New System.Drawing.Size(691, 40)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Please add projects to the list below"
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
        Me.gData.Location = New System.Drawing.Point(16, 61)
        Me.gData.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gData.Name = "gData"
        Me.gData.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gData.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gData.PreviewInfo.ZoomFactor = 75
        Me.gData.PrintInfo.PageSettings = CType(resources.GetObject("gData.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gData.PropBag = resources.GetString("gData.PropBag")
        Me.gData.RecordSelectorWidth = 20
        Me.gData.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gData.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gData.RowHeight = 17
        Me.gData.Size = New System.Drawing.Size(690, 274)
        Me.gData.TabIndex = 0
        Me.gData.Text = "C1TrueDBGrid1"
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(15, 345)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(135, 25)
        Me.bSave.TabIndex = 1
        Me.bSave.Text = "Save && Continue"
        Me.bSave.UseVisualStyleBackColor = True
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(572, 345)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(135, 25)
        Me.bClose.TabIndex = 3
        Me.bClose.Text = "Finish && Continue Later"
        Me.bClose.UseVisualStyleBackColor = True
        '
        'bDelete
        '
        Me.bDelete.Location = New System.Drawing.Point(156, 345)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(135, 25)
        Me.bDelete.TabIndex = 2
        Me.bDelete.Text = "Delete Rows"
        Me.bDelete.UseVisualStyleBackColor = True
        Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fDatabaseP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(722, 381)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fDatabaseP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Database By Wizard: Step 1"
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bDelete As C1.Win.C1Input.C1Button
End Class
