<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDatabaseF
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
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lTemplate = New System.Windows.Forms.Label
        Me.gDataP = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.gDataC = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.bClose = New C1.Win.C1Input.C1Button
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape3, Me.RectangleShape2, Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(722, 381)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape3
        '
        Me.RectangleShape3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape3.Enabled = False
        Me.RectangleShape3.Location = New System.Drawing.Point(366, 60)
        Me.RectangleShape3.Name = "RectangleShape3"
        Me.RectangleShape3.Size = New System.Drawing.Size(340, 245)
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape2.Enabled = False
        Me.RectangleShape2.Location = New System.Drawing.Point(15, 60)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(340, 245)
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
        Me.Label1.Size = New System.Drawing.Size(380, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Your new database is ready with the data structure below"
        '
        'gDataP
        '
        Me.gDataP.AllowAddNew = False
        Me.gDataP.AllowColMove = False
        Me.gDataP.AllowColSelect = False
        Me.gDataP.AllowDelete = False
        Me.gDataP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataP.AllowUpdate = False
        Me.gDataP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataP.CaptionHeight = 17
        Me.gDataP.Location = New System.Drawing.Point(16, 61)
        Me.gDataP.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataP.Name = "gDataP"
        Me.gDataP.RecordSelectorWidth = 20
        Me.gDataP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataP.RowHeight = 17
        Me.gDataP.Size = New System.Drawing.Size(339, 244)
        Me.gDataP.TabIndex = 1
        Me.gDataP.Text = "C1TrueDBGrid1"
        '
        'gDataC
        '
        Me.gDataC.AllowAddNew = False
        Me.gDataC.AllowColMove = False
        Me.gDataC.AllowColSelect = False
        Me.gDataC.AllowDelete = False
        Me.gDataC.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataC.AllowUpdate = False
        Me.gDataC.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataC.CaptionHeight = 17
        Me.gDataC.Location = New System.Drawing.Point(367, 61)
        Me.gDataC.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataC.Name = "gDataC"
        Me.gDataC.RecordSelectorWidth = 20
        Me.gDataC.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataC.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataC.RowHeight = 17
        Me.gDataC.Size = New System.Drawing.Size(339, 244)
        Me.gDataC.TabIndex = 2
        Me.gDataC.Text = "C1TrueDBGrid1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Template File :"
        '
        'lTemplate
        '
        Me.lTemplate.AutoSize = True
        Me.lTemplate.Location = New System.Drawing.Point(110, 318)
        Me.lTemplate.Name = "lTemplate"
        Me.lTemplate.Size = New System.Drawing.Size(0, 13)
        Me.lTemplate.TabIndex = 4
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(572, 345)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(135, 25)
        Me.bClose.TabIndex = 0
        Me.bClose.Text = "Finish"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fDatabaseF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(722, 381)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.lTemplate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gDataC)
        Me.Controls.Add(Me.gDataP)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fDatabaseF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Database By Wizard: Step 4"
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lTemplate As System.Windows.Forms.Label
    Friend WithEvents gDataP As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents gDataC As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
End Class
