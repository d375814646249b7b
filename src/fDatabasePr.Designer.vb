<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDatabasePr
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDatabasePr))
    Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
    Me.RectangleShape3 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
    Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
    Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
    Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
    Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
    Me.gDataD = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
    Me.gDataU1 = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
    Me.gDataU2 = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
    Me.gDataU3 = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
    Me.bClose = New C1.Win.C1Input.C1Button()
    Me.bSave = New C1.Win.C1Input.C1Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.bDelete = New C1.Win.C1Input.C1Button()
    Me.bDeleteD = New C1.Win.C1Input.C1Button()
    CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gDataD, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gDataU1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gDataU2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gDataU3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'RectangleShape3
    '
    Me.RectangleShape3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.RectangleShape3.Enabled = False
    Me.RectangleShape3.Location = New System.Drawing.Point(277, 60)
    Me.RectangleShape3.Name = "RectangleShape3"
    Me.RectangleShape3.Size = New System.Drawing.Size(549, 280)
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
    Me.RectangleShape1.Size = New System.Drawing.Size(811, 40)
    '
    'RectangleShape2
    '
    Me.RectangleShape2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.RectangleShape2.Enabled = False
    Me.RectangleShape2.Location = New System.Drawing.Point(15, 60)
    Me.RectangleShape2.Name = "RectangleShape2"
    Me.RectangleShape2.Size = New System.Drawing.Size(249, 280)
    '
    'ShapeContainer1
    '
    Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
    Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
    Me.ShapeContainer1.Name = "ShapeContainer1"
    Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape2, Me.RectangleShape1, Me.RectangleShape3})
    Me.ShapeContainer1.Size = New System.Drawing.Size(842, 386)
    Me.ShapeContainer1.TabIndex = 0
    Me.ShapeContainer1.TabStop = False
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
    Me.gData.PreviewInfo.ZoomFactor = 75.0R
    Me.gData.PrintInfo.PageSettings = CType(resources.GetObject("gData.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
    Me.gData.PropBag = resources.GetString("gData.PropBag")
    Me.gData.RecordSelectorWidth = 20
    Me.gData.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.gData.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
    Me.gData.RowHeight = 17
    Me.gData.Size = New System.Drawing.Size(248, 279)
    Me.gData.TabIndex = 0
    Me.gData.Text = "C1TrueDBGrid1"
    '
    'gDataD
    '
    Me.gDataD.AllowAddNew = True
    Me.gDataD.AllowColMove = False
    Me.gDataD.AllowColSelect = False
    Me.gDataD.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
    Me.gDataD.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.gDataD.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.gDataD.CaptionHeight = 17
    Me.gDataD.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
    Me.gDataD.Images.Add(CType(resources.GetObject("gDataD.Images"), System.Drawing.Image))
    Me.gDataD.Location = New System.Drawing.Point(278, 61)
    Me.gDataD.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
    Me.gDataD.Name = "gDataD"
    Me.gDataD.PreviewInfo.Location = New System.Drawing.Point(0, 0)
    Me.gDataD.PreviewInfo.Size = New System.Drawing.Size(0, 0)
    Me.gDataD.PreviewInfo.ZoomFactor = 75.0R
    Me.gDataD.PrintInfo.PageSettings = CType(resources.GetObject("gDataD.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
    Me.gDataD.PropBag = resources.GetString("gDataD.PropBag")
    Me.gDataD.RecordSelectorWidth = 20
    Me.gDataD.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.gDataD.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
    Me.gDataD.RowHeight = 17
    Me.gDataD.Size = New System.Drawing.Size(548, 279)
    Me.gDataD.TabIndex = 3
    Me.gDataD.Text = "C1TrueDBGrid1"
    '
    'gDataU1
    '
    Me.gDataU1.AllowColMove = True
    Me.gDataU1.AllowColSelect = True
    Me.gDataU1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.AllRows
    Me.gDataU1.AlternatingRows = True
    Me.gDataU1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.gDataU1.CaptionHeight = 17
    Me.gDataU1.CaptionStyle = Style1
    Me.gDataU1.ColumnCaptionHeight = 17
    Me.gDataU1.ColumnFooterHeight = 17
    Me.gDataU1.ColumnHeaders = False
    Me.gDataU1.DisplayMember = "Name"
    Me.gDataU1.EvenRowStyle = Style2
    Me.gDataU1.FetchRowStyles = False
    Me.gDataU1.FooterStyle = Style3
    Me.gDataU1.HeadingStyle = Style4
    Me.gDataU1.HighLightRowStyle = Style5
    Me.gDataU1.Location = New System.Drawing.Point(277, 92)
    Me.gDataU1.Name = "gDataU1"
    Me.gDataU1.OddRowStyle = Style6
    Me.gDataU1.PropBag = resources.GetString("gDataU1.PropBag")
    Me.gDataU1.RecordSelectorStyle = Style7
    Me.gDataU1.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.gDataU1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
    Me.gDataU1.RowHeight = 17
    Me.gDataU1.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.gDataU1.ScrollTips = False
    Me.gDataU1.Size = New System.Drawing.Size(175, 150)
    Me.gDataU1.Style = Style8
    Me.gDataU1.TabIndex = 6
    Me.gDataU1.TabStop = False
    Me.gDataU1.ValueMember = "ID"
    Me.gDataU1.ValueTranslate = True
    Me.gDataU1.Visible = False
    '
    'gDataU2
    '
    Me.gDataU2.AllowColMove = True
    Me.gDataU2.AllowColSelect = True
    Me.gDataU2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.AllRows
    Me.gDataU2.AlternatingRows = True
    Me.gDataU2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.gDataU2.CaptionHeight = 17
    Me.gDataU2.CaptionStyle = Style9
    Me.gDataU2.ColumnCaptionHeight = 17
    Me.gDataU2.ColumnFooterHeight = 17
    Me.gDataU2.ColumnHeaders = False
    Me.gDataU2.DisplayMember = "Name"
    Me.gDataU2.EvenRowStyle = Style10
    Me.gDataU2.FetchRowStyles = False
    Me.gDataU2.FooterStyle = Style11
    Me.gDataU2.HeadingStyle = Style17
    Me.gDataU2.HighLightRowStyle = Style18
    Me.gDataU2.Location = New System.Drawing.Point(458, 92)
    Me.gDataU2.Name = "gDataU2"
    Me.gDataU2.OddRowStyle = Style19
    Me.gDataU2.PropBag = resources.GetString("gDataU2.PropBag")
    Me.gDataU2.RecordSelectorStyle = Style20
    Me.gDataU2.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.gDataU2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
    Me.gDataU2.RowHeight = 17
    Me.gDataU2.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.gDataU2.ScrollTips = False
    Me.gDataU2.Size = New System.Drawing.Size(175, 150)
    Me.gDataU2.Style = Style21
    Me.gDataU2.TabIndex = 7
    Me.gDataU2.TabStop = False
    Me.gDataU2.ValueMember = "ID"
    Me.gDataU2.ValueTranslate = True
    Me.gDataU2.Visible = False
    '
    'gDataU3
    '
    Me.gDataU3.AllowColMove = True
    Me.gDataU3.AllowColSelect = True
    Me.gDataU3.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.AllRows
    Me.gDataU3.AlternatingRows = True
    Me.gDataU3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.gDataU3.CaptionHeight = 17
    Me.gDataU3.CaptionStyle = Style12
    Me.gDataU3.ColumnCaptionHeight = 17
    Me.gDataU3.ColumnFooterHeight = 17
    Me.gDataU3.ColumnHeaders = False
    Me.gDataU3.DisplayMember = "Name"
    Me.gDataU3.EvenRowStyle = Style13
    Me.gDataU3.FetchRowStyles = False
    Me.gDataU3.FooterStyle = Style14
    Me.gDataU3.HeadingStyle = Style15
    Me.gDataU3.HighLightRowStyle = Style16
    Me.gDataU3.Location = New System.Drawing.Point(639, 92)
    Me.gDataU3.Name = "gDataU3"
    Me.gDataU3.OddRowStyle = Style22
    Me.gDataU3.PropBag = resources.GetString("gDataU3.PropBag")
    Me.gDataU3.RecordSelectorStyle = Style23
    Me.gDataU3.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
    Me.gDataU3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
    Me.gDataU3.RowHeight = 17
    Me.gDataU3.RowSubDividerColor = System.Drawing.Color.DarkGray
    Me.gDataU3.ScrollTips = False
    Me.gDataU3.Size = New System.Drawing.Size(175, 150)
    Me.gDataU3.Style = Style24
    Me.gDataU3.TabIndex = 8
    Me.gDataU3.TabStop = False
    Me.gDataU3.ValueMember = "ID"
    Me.gDataU3.ValueTranslate = True
    Me.gDataU3.Visible = False
    '
    'bClose
    '
    Me.bClose.Location = New System.Drawing.Point(692, 350)
    Me.bClose.Name = "bClose"
    Me.bClose.Size = New System.Drawing.Size(135, 25)
    Me.bClose.TabIndex = 5
    Me.bClose.Text = "Finish && Continue Later"
    Me.bClose.UseVisualStyleBackColor = True
    '
    'bSave
    '
    Me.bSave.Location = New System.Drawing.Point(15, 350)
    Me.bSave.Name = "bSave"
    Me.bSave.Size = New System.Drawing.Size(122, 25)
    Me.bSave.TabIndex = 1
    Me.bSave.Text = "Save && Continue"
    Me.bSave.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(25, 22)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(368, 16)
    Me.Label1.TabIndex = 9
    Me.Label1.Text = "Please add categories and parameters to the list below"
    '
    'bDelete
    '
    Me.bDelete.Location = New System.Drawing.Point(143, 350)
    Me.bDelete.Name = "bDelete"
    Me.bDelete.Size = New System.Drawing.Size(122, 25)
    Me.bDelete.TabIndex = 2
    Me.bDelete.Text = "Delete Rows"
    Me.bDelete.UseVisualStyleBackColor = True
    Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
    '
    'bDeleteD
    '
    Me.bDeleteD.Location = New System.Drawing.Point(277, 350)
    Me.bDeleteD.Name = "bDeleteD"
    Me.bDeleteD.Size = New System.Drawing.Size(135, 25)
    Me.bDeleteD.TabIndex = 4
    Me.bDeleteD.Text = "Delete Rows"
    Me.bDeleteD.UseVisualStyleBackColor = True
    Me.bDeleteD.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
    '
    'fDatabasePr
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(842, 386)
    Me.Controls.Add(Me.bDeleteD)
    Me.Controls.Add(Me.bDelete)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.bClose)
    Me.Controls.Add(Me.bSave)
    Me.Controls.Add(Me.gDataU3)
    Me.Controls.Add(Me.gDataU2)
    Me.Controls.Add(Me.gDataU1)
    Me.Controls.Add(Me.gDataD)
    Me.Controls.Add(Me.gData)
    Me.Controls.Add(Me.ShapeContainer1)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "fDatabasePr"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "New Database By Wizard: Step 3"
    CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gDataD, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gDataU1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gDataU2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gDataU3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents RectangleShape3 As Microsoft.VisualBasic.PowerPacks.RectangleShape
  Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
  Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
  Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
  Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
  Friend WithEvents gDataD As C1.Win.C1TrueDBGrid.C1TrueDBGrid
  Friend WithEvents gDataU1 As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
  Friend WithEvents gDataU2 As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
  Friend WithEvents gDataU3 As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
  Friend WithEvents bClose As C1.Win.C1Input.C1Button
  Friend WithEvents bSave As C1.Win.C1Input.C1Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents bDelete As C1.Win.C1Input.C1Button
  Friend WithEvents bDeleteD As C1.Win.C1Input.C1Button
End Class
