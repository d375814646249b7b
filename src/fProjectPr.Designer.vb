<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fProjectPr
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fProjectPr))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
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
        Dim Style17 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style18 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style19 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style20 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style21 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style22 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style23 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Dim Style24 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style()
        Me.sForm = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sDataD = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sData = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.gDataD = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.bRefresh = New C1.Win.C1Input.C1Button()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bRefreshD = New C1.Win.C1Input.C1Button()
        Me.bSaveD = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.gDataU3 = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.gDataU2 = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.gDataU1 = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown()
        Me.bDeleteD = New C1.Win.C1Input.C1Button()
        Me.bDelete = New C1.Win.C1Input.C1Button()
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        CType(Me.gDataD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataU3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataU2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataU1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sForm
        '
        Me.sForm.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sForm.Enabled = False
        Me.sForm.Location = New System.Drawing.Point(0, -1)
        Me.sForm.Name = "sForm"
        Me.sForm.Size = New System.Drawing.Size(841, 556)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sDataD, Me.sData, Me.sForm})
        Me.ShapeContainer1.Size = New System.Drawing.Size(842, 555)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'sDataD
        '
        Me.sDataD.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataD.Enabled = False
        Me.sDataD.Location = New System.Drawing.Point(277, 10)
        Me.sDataD.Name = "sDataD"
        Me.sDataD.Size = New System.Drawing.Size(549, 504)
        '
        'sData
        '
        Me.sData.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sData.Enabled = False
        Me.sData.Location = New System.Drawing.Point(15, 10)
        Me.sData.Name = "sData"
        Me.sData.Size = New System.Drawing.Size(249, 504)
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
        Me.gDataD.Location = New System.Drawing.Point(278, 11)
        Me.gDataD.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataD.Name = "gDataD"
        Me.gDataD.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataD.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataD.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataD.PrintInfo.PageSettings = CType(resources.GetObject("gDataD.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataD.PropBag = resources.GetString("gDataD.PropBag")
        Me.gDataD.RecordSelectorWidth = 20
        Me.gDataD.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataD.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataD.RowHeight = 17
        Me.gDataD.Size = New System.Drawing.Size(548, 503)
        Me.gDataD.TabIndex = 4
        Me.gDataD.Text = "C1TrueDBGrid1"
        Me.gDataD.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'bRefresh
        '
        Me.bRefresh.Location = New System.Drawing.Point(100, 525)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(79, 25)
        Me.bRefresh.TabIndex = 2
        Me.bRefresh.Text = "Refresh"
        Me.bRefresh.UseVisualStyleBackColor = True
        Me.bRefresh.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(15, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(79, 25)
        Me.bSave.TabIndex = 1
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bRefreshD
        '
        Me.bRefreshD.Location = New System.Drawing.Point(383, 525)
        Me.bRefreshD.Name = "bRefreshD"
        Me.bRefreshD.Size = New System.Drawing.Size(100, 25)
        Me.bRefreshD.TabIndex = 6
        Me.bRefreshD.Text = "Refresh"
        Me.bRefreshD.UseVisualStyleBackColor = True
        Me.bRefreshD.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSaveD
        '
        Me.bSaveD.Location = New System.Drawing.Point(277, 525)
        Me.bSaveD.Name = "bSaveD"
        Me.bSaveD.Size = New System.Drawing.Size(100, 25)
        Me.bSaveD.TabIndex = 5
        Me.bSaveD.Text = "Save"
        Me.bSaveD.UseVisualStyleBackColor = True
        Me.bSaveD.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(727, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 8
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'gDataU3
        '
        Me.gDataU3.AllowColMove = True
        Me.gDataU3.AllowColSelect = True
        Me.gDataU3.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.IndividualRows
        Me.gDataU3.AlternatingRows = True
        Me.gDataU3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataU3.CaptionHeight = 17
        Me.gDataU3.CaptionStyle = Style1
        Me.gDataU3.ColumnCaptionHeight = 17
        Me.gDataU3.ColumnFooterHeight = 17
        Me.gDataU3.ColumnHeaders = False
        Me.gDataU3.DisplayMember = "Name"
        Me.gDataU3.EvenRowStyle = Style2
        Me.gDataU3.FetchRowStyles = False
        Me.gDataU3.FooterStyle = Style3
        Me.gDataU3.HeadingStyle = Style4
        Me.gDataU3.HighLightRowStyle = Style5
        Me.gDataU3.Images.Add(CType(resources.GetObject("gDataU3.Images"), System.Drawing.Image))
        Me.gDataU3.Location = New System.Drawing.Point(277, 322)
        Me.gDataU3.Name = "gDataU3"
        Me.gDataU3.OddRowStyle = Style6
        Me.gDataU3.PropBag = resources.GetString("gDataU3.PropBag")
        Me.gDataU3.RecordSelectorStyle = Style7
        Me.gDataU3.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataU3.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataU3.RowHeight = 17
        Me.gDataU3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataU3.ScrollTips = False
        Me.gDataU3.Size = New System.Drawing.Size(175, 150)
        Me.gDataU3.Style = Style8
        Me.gDataU3.TabIndex = 37
        Me.gDataU3.TabStop = False
        Me.gDataU3.ValueMember = "ID"
        Me.gDataU3.ValueTranslate = True
        Me.gDataU3.Visible = False
        Me.gDataU3.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.System
        '
        'gDataU2
        '
        Me.gDataU2.AllowColMove = True
        Me.gDataU2.AllowColSelect = True
        Me.gDataU2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.IndividualRows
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
        Me.gDataU2.HeadingStyle = Style12
        Me.gDataU2.HighLightRowStyle = Style13
        Me.gDataU2.Images.Add(CType(resources.GetObject("gDataU2.Images"), System.Drawing.Image))
        Me.gDataU2.Location = New System.Drawing.Point(277, 166)
        Me.gDataU2.Name = "gDataU2"
        Me.gDataU2.OddRowStyle = Style14
        Me.gDataU2.PropBag = resources.GetString("gDataU2.PropBag")
        Me.gDataU2.RecordSelectorStyle = Style15
        Me.gDataU2.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataU2.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataU2.RowHeight = 17
        Me.gDataU2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataU2.ScrollTips = False
        Me.gDataU2.Size = New System.Drawing.Size(175, 150)
        Me.gDataU2.Style = Style16
        Me.gDataU2.TabIndex = 36
        Me.gDataU2.TabStop = False
        Me.gDataU2.ValueMember = "ID"
        Me.gDataU2.ValueTranslate = True
        Me.gDataU2.Visible = False
        Me.gDataU2.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.System
        '
        'gDataU1
        '
        Me.gDataU1.AllowColMove = True
        Me.gDataU1.AllowColSelect = True
        Me.gDataU1.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.IndividualRows
        Me.gDataU1.AlternatingRows = True
        Me.gDataU1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataU1.CaptionHeight = 17
        Me.gDataU1.CaptionStyle = Style17
        Me.gDataU1.ColumnCaptionHeight = 17
        Me.gDataU1.ColumnFooterHeight = 17
        Me.gDataU1.ColumnHeaders = False
        Me.gDataU1.DisplayMember = "Name"
        Me.gDataU1.EvenRowStyle = Style18
        Me.gDataU1.FetchRowStyles = False
        Me.gDataU1.FooterStyle = Style19
        Me.gDataU1.HeadingStyle = Style20
        Me.gDataU1.HighLightRowStyle = Style21
        Me.gDataU1.Images.Add(CType(resources.GetObject("gDataU1.Images"), System.Drawing.Image))
        Me.gDataU1.Location = New System.Drawing.Point(277, 10)
        Me.gDataU1.Name = "gDataU1"
        Me.gDataU1.OddRowStyle = Style22
        Me.gDataU1.PropBag = resources.GetString("gDataU1.PropBag")
        Me.gDataU1.RecordSelectorStyle = Style23
        Me.gDataU1.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataU1.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataU1.RowHeight = 17
        Me.gDataU1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataU1.ScrollTips = False
        Me.gDataU1.Size = New System.Drawing.Size(175, 150)
        Me.gDataU1.Style = Style24
        Me.gDataU1.TabIndex = 35
        Me.gDataU1.TabStop = False
        Me.gDataU1.ValueMember = "ID"
        Me.gDataU1.ValueTranslate = True
        Me.gDataU1.Visible = False
        Me.gDataU1.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.System
        '
        'bDeleteD
        '
        Me.bDeleteD.Location = New System.Drawing.Point(489, 525)
        Me.bDeleteD.Name = "bDeleteD"
        Me.bDeleteD.Size = New System.Drawing.Size(100, 25)
        Me.bDeleteD.TabIndex = 7
        Me.bDeleteD.Text = "Delete Rows"
        Me.bDeleteD.UseVisualStyleBackColor = True
        Me.bDeleteD.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bDelete
        '
        Me.bDelete.Location = New System.Drawing.Point(185, 525)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(80, 25)
        Me.bDelete.TabIndex = 3
        Me.bDelete.Text = "Delete Rows"
        Me.bDelete.UseVisualStyleBackColor = True
        Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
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
        Me.gData.Size = New System.Drawing.Size(248, 503)
        Me.gData.TabIndex = 40
        Me.gData.Text = "C1TrueDBGrid1"
        Me.gData.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'fProjectPr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(842, 555)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bDeleteD)
        Me.Controls.Add(Me.gDataU3)
        Me.Controls.Add(Me.gDataU2)
        Me.Controls.Add(Me.gDataU1)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bRefreshD)
        Me.Controls.Add(Me.bSaveD)
        Me.Controls.Add(Me.bRefresh)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.gDataD)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fProjectPr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parameters"
        CType(Me.gDataD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataU3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataU2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataU1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sForm As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sData As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sDataD As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents gDataD As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents bRefresh As C1.Win.C1Input.C1Button
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bRefreshD As C1.Win.C1Input.C1Button
    Friend WithEvents bSaveD As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents gDataU3 As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents gDataU2 As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents gDataU1 As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents bDeleteD As C1.Win.C1Input.C1Button
    Friend WithEvents bDelete As C1.Win.C1Input.C1Button
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
End Class
