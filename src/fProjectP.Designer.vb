<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProjectP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProjectP))
        Me.sForm = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sData = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bRefresh = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.bDelete = New C1.Win.C1Input.C1Button()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sForm
        '
        Me.sForm.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sForm.Enabled = False
        Me.sForm.Location = New System.Drawing.Point(0, -1)
        Me.sForm.Name = "sForm"
        Me.sForm.Size = New System.Drawing.Size(721, 556)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sData, Me.sForm})
        Me.ShapeContainer1.Size = New System.Drawing.Size(722, 555)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'sData
        '
        Me.sData.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sData.Enabled = False
        Me.sData.Location = New System.Drawing.Point(15, 10)
        Me.sData.Name = "sData"
        Me.sData.Size = New System.Drawing.Size(691, 505)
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
        Me.gData.Location = New System.Drawing.Point(16, 11)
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
        Me.gData.Size = New System.Drawing.Size(690, 504)
        Me.gData.TabIndex = 0
        Me.gData.Text = "C1TrueDBGrid1"
        Me.gData.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(15, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 1
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bRefresh
        '
        Me.bRefresh.Location = New System.Drawing.Point(121, 525)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(100, 25)
        Me.bRefresh.TabIndex = 2
        Me.bRefresh.Text = "Refresh"
        Me.bRefresh.UseVisualStyleBackColor = True
        Me.bRefresh.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(607, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 4
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bDelete
        '
        Me.bDelete.Location = New System.Drawing.Point(227, 525)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(100, 25)
        Me.bDelete.TabIndex = 3
        Me.bDelete.Text = "Delete Rows"
        Me.bDelete.UseVisualStyleBackColor = True
        Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fProjectP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(722, 555)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bRefresh)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fProjectP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Projects"
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sForm As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sData As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bRefresh As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bDelete As C1.Win.C1Input.C1Button
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
End Class
