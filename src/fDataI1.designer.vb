Partial Class fDataI1
    Inherits System.Windows.Forms.Form

    'REQUIRED BY THE WINDOWS FORM DESIGNER
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDataI1))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim EvenRowStyle4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleFooter3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHeader3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHighLight3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim OddRowStyle4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleRecordSelector3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHeading5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim EvenRowStyle3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleFooter2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHeader2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHighLight2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim OddRowStyle3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleRecordSelector2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHeading4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim EvenRowStyle2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleFooter1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHeader1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleHighLight1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim OddRowStyle2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim StyleRecordSelector1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.sFile = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.sData = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.sTab = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.Label1 = New System.Windows.Forms.Label
        Me.tFile = New C1.Win.C1Input.C1TextBox
        Me.bImport = New C1.Win.C1Input.C1Button
        Me.bFile = New C1.Win.C1Input.C1Button
        Me.dFile = New System.Windows.Forms.OpenFileDialog
        Me.Label2 = New System.Windows.Forms.Label
        Me.lData = New System.Windows.Forms.Label
        Me.lsTab = New System.Windows.Forms.CheckedListBox
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.gDataS = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown
        Me.gDataP = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown
        Me.gDataCP = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown
        Me.cLimit = New System.Windows.Forms.CheckBox
        Me.bSetPS = New C1.Win.C1Input.C1Button
        Me.bSave = New C1.Win.C1Input.C1Button
        Me.bSetPr = New C1.Win.C1Input.C1Button
        Me.bClose = New C1.Win.C1Input.C1Button
        Me.bDelete = New C1.Win.C1Input.C1Button
        CType(Me.tFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataCP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sFile
        '
        Me.sFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.sFile.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sFile.CornerRadius = 3
        Me.sFile.Enabled = False
        Me.sFile.Location = New System.Drawing.Point(15, 12)
        Me.sFile.Name = "sFile"
        Me.sFile.Size = New System.Drawing.Size(991, 43)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sData, Me.sTab, Me.sFile})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'sData
        '
        Me.sData.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.sData.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sData.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sData.Enabled = False
        Me.sData.Location = New System.Drawing.Point(202, 80)
        Me.sData.Name = "sData"
        Me.sData.Size = New System.Drawing.Size(804, 435)
        '
        'sTab
        '
        Me.sTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTab.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTab.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTab.Enabled = False
        Me.sTab.Location = New System.Drawing.Point(15, 80)
        Me.sTab.Name = "sTab"
        Me.sTab.Size = New System.Drawing.Size(175, 435)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Template File :"
        '
        'tFile
        '
        Me.tFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tFile.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.tFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tFile.Location = New System.Drawing.Point(120, 23)
        Me.tFile.MaxLength = 0
        Me.tFile.Name = "tFile"
        Me.tFile.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.tFile.Size = New System.Drawing.Size(737, 22)
        Me.tFile.TabIndex = 0
        Me.tFile.Tag = Nothing
        Me.tFile.TextDetached = True
        Me.tFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bImport
        '
        Me.bImport.Location = New System.Drawing.Point(894, 22)
        Me.bImport.Name = "bImport"
        Me.bImport.Size = New System.Drawing.Size(100, 24)
        Me.bImport.TabIndex = 2
        Me.bImport.Text = "Start Import"
        Me.bImport.UseVisualStyleBackColor = True
        Me.bImport.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bFile
        '
        Me.bFile.Location = New System.Drawing.Point(863, 22)
        Me.bFile.Name = "bFile"
        Me.bFile.Size = New System.Drawing.Size(25, 24)
        Me.bFile.TabIndex = 1
        Me.bFile.Text = "..."
        Me.bFile.UseVisualStyleBackColor = True
        Me.bFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'dFile
        '
        Me.dFile.Filter = "MS Excel Files (*.xlsx)|*.XLSX"
        Me.dFile.Title = "Select Template File"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Tab List :"
        '
        'lData
        '
        Me.lData.AutoSize = True
        Me.lData.BackColor = System.Drawing.Color.Transparent
        Me.lData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lData.Location = New System.Drawing.Point(199, 64)
        Me.lData.Name = "lData"
        Me.lData.Size = New System.Drawing.Size(40, 13)
        Me.lData.TabIndex = 19
        Me.lData.Text = "Data :"
        '
        'lsTab
        '
        Me.lsTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsTab.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lsTab.CheckOnClick = True
        Me.lsTab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsTab.FormattingEnabled = True
        Me.lsTab.Location = New System.Drawing.Point(18, 83)
        Me.lsTab.Name = "lsTab"
        Me.lsTab.Size = New System.Drawing.Size(170, 416)
        Me.lsTab.TabIndex = 3
        '
        'gData
        '
        Me.gData.AllowAddNew = True
        Me.gData.AllowColMove = False
        Me.gData.AllowColSelect = False
        Me.gData.AllowDelete = True
        Me.gData.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gData.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gData.CaptionHeight = 17
        Me.gData.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gData.FetchRowStyles = True
        Me.gData.Images.Add(CType(resources.GetObject("gData.Images"), System.Drawing.Image))
        Me.gData.Location = New System.Drawing.Point(203, 81)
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
        Me.gData.Size = New System.Drawing.Size(803, 434)
        Me.gData.TabIndex = 5
        Me.gData.Text = "C1TrueDBGrid1"
        Me.gData.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'gDataS
        '
        Me.gDataS.AllowColMove = True
        Me.gDataS.AllowColSelect = True
        Me.gDataS.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.IndividualRows
        Me.gDataS.AlternatingRows = True
        Me.gDataS.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataS.CaptionHeight = 17
        Me.gDataS.CaptionStyle = Style1
        Me.gDataS.ColumnCaptionHeight = 17
        Me.gDataS.ColumnFooterHeight = 17
        Me.gDataS.ColumnHeaders = False
        Me.gDataS.DisplayMember = "Name"
        Me.gDataS.EvenRowStyle = EvenRowStyle4
        Me.gDataS.FetchRowStyles = False
        Me.gDataS.FooterStyle = StyleFooter3
        Me.gDataS.HeadingStyle = StyleHeader3
        Me.gDataS.HighLightRowStyle = StyleHighLight3
        Me.gDataS.Location = New System.Drawing.Point(383, 80)
        Me.gDataS.Name = "gDataS"
        Me.gDataS.OddRowStyle = OddRowStyle4
        Me.gDataS.PropBag = resources.GetString("gDataS.PropBag")
        Me.gDataS.RecordSelectorStyle = StyleRecordSelector3
        Me.gDataS.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataS.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataS.RowHeight = 17
        Me.gDataS.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataS.ScrollTips = False
        Me.gDataS.Size = New System.Drawing.Size(300, 250)
        Me.gDataS.Style = Style2
        Me.gDataS.TabIndex = 23
        Me.gDataS.TabStop = False
        Me.gDataS.ValueMember = "ID"
        Me.gDataS.ValueTranslate = True
        Me.gDataS.Visible = False
        '
        'gDataP
        '
        Me.gDataP.AllowColMove = True
        Me.gDataP.AllowColSelect = True
        Me.gDataP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.IndividualRows
        Me.gDataP.AlternatingRows = True
        Me.gDataP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataP.CaptionHeight = 17
        Me.gDataP.CaptionStyle = StyleHeading5
        Me.gDataP.ColumnCaptionHeight = 17
        Me.gDataP.ColumnFooterHeight = 17
        Me.gDataP.ColumnHeaders = False
        Me.gDataP.DisplayMember = "Name"
        Me.gDataP.EvenRowStyle = EvenRowStyle3
        Me.gDataP.FetchRowStyles = False
        Me.gDataP.FooterStyle = StyleFooter2
        Me.gDataP.HeadingStyle = StyleHeader2
        Me.gDataP.HighLightRowStyle = StyleHighLight2
        Me.gDataP.Location = New System.Drawing.Point(202, 80)
        Me.gDataP.Name = "gDataP"
        Me.gDataP.OddRowStyle = OddRowStyle3
        Me.gDataP.PropBag = resources.GetString("gDataP.PropBag")
        Me.gDataP.RecordSelectorStyle = StyleRecordSelector2
        Me.gDataP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataP.RowHeight = 17
        Me.gDataP.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataP.ScrollTips = False
        Me.gDataP.Size = New System.Drawing.Size(175, 150)
        Me.gDataP.Style = Style3
        Me.gDataP.TabIndex = 22
        Me.gDataP.TabStop = False
        Me.gDataP.ValueMember = "ID"
        Me.gDataP.ValueTranslate = True
        Me.gDataP.Visible = False
        '
        'gDataCP
        '
        Me.gDataCP.AllowColMove = True
        Me.gDataCP.AllowColSelect = True
        Me.gDataCP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.IndividualRows
        Me.gDataCP.AlternatingRows = True
        Me.gDataCP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataCP.CaptionHeight = 17
        Me.gDataCP.CaptionStyle = StyleHeading4
        Me.gDataCP.ColumnCaptionHeight = 17
        Me.gDataCP.ColumnFooterHeight = 17
        Me.gDataCP.ColumnHeaders = False
        Me.gDataCP.DisplayMember = "Name"
        Me.gDataCP.EvenRowStyle = EvenRowStyle2
        Me.gDataCP.FetchRowStyles = False
        Me.gDataCP.FooterStyle = StyleFooter1
        Me.gDataCP.HeadingStyle = StyleHeader1
        Me.gDataCP.HighLightRowStyle = StyleHighLight1
        Me.gDataCP.Location = New System.Drawing.Point(689, 80)
        Me.gDataCP.Name = "gDataCP"
        Me.gDataCP.OddRowStyle = OddRowStyle2
        Me.gDataCP.PropBag = resources.GetString("gDataCP.PropBag")
        Me.gDataCP.RecordSelectorStyle = StyleRecordSelector1
        Me.gDataCP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataCP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataCP.RowHeight = 17
        Me.gDataCP.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataCP.ScrollTips = False
        Me.gDataCP.Size = New System.Drawing.Size(300, 250)
        Me.gDataCP.Style = Style5
        Me.gDataCP.TabIndex = 24
        Me.gDataCP.TabStop = False
        Me.gDataCP.ValueMember = "Name"
        Me.gDataCP.ValueTranslate = True
        Me.gDataCP.Visible = False
        '
        'cLimit
        '
        Me.cLimit.AutoSize = True
        Me.cLimit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cLimit.Location = New System.Drawing.Point(15, 527)
        Me.cLimit.Name = "cLimit"
        Me.cLimit.Size = New System.Drawing.Size(125, 17)
        Me.cLimit.TabIndex = 4
        Me.cLimit.Text = "Check Value Limit"
        Me.cLimit.UseVisualStyleBackColor = True
        '
        'bSetPS
        '
        Me.bSetPS.Location = New System.Drawing.Point(414, 525)
        Me.bSetPS.Name = "bSetPS"
        Me.bSetPS.Size = New System.Drawing.Size(100, 25)
        Me.bSetPS.TabIndex = 8
        Me.bSetPS.Text = "Set Project"
        Me.bSetPS.UseVisualStyleBackColor = True
        Me.bSetPS.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(202, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 6
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSetPr
        '
        Me.bSetPr.Location = New System.Drawing.Point(520, 525)
        Me.bSetPr.Name = "bSetPr"
        Me.bSetPr.Size = New System.Drawing.Size(100, 25)
        Me.bSetPr.TabIndex = 9
        Me.bSetPr.Text = "Set Parameter"
        Me.bSetPr.UseVisualStyleBackColor = True
        Me.bSetPr.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 10
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bDelete
        '
        Me.bDelete.Location = New System.Drawing.Point(308, 525)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(100, 25)
        Me.bDelete.TabIndex = 7
        Me.bDelete.Text = "Delete Rows"
        Me.bDelete.UseVisualStyleBackColor = True
        Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fDataI1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bSetPr)
        Me.Controls.Add(Me.bSetPS)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.cLimit)
        Me.Controls.Add(Me.gDataCP)
        Me.Controls.Add(Me.gDataS)
        Me.Controls.Add(Me.gDataP)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.lsTab)
        Me.Controls.Add(Me.lData)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.bFile)
        Me.Controls.Add(Me.bImport)
        Me.Controls.Add(Me.tFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "fDataI1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Data"
        CType(Me.tFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataCP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
