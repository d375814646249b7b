<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fReportPZ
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fReportPZ))
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.dSave = New System.Windows.Forms.SaveFileDialog()
        Me.PDF = New C1.C1Pdf.C1PdfDocument()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sReport = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.lsGroup = New C1.Win.C1List.C1Combo()
        Me.cGroup = New System.Windows.Forms.CheckBox()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.pReport = New System.Windows.Forms.Panel()
        Me.wReport = New System.Windows.Forms.WebBrowser()
        Me.pFilter = New System.Windows.Forms.Panel()
        Me.pFilter2 = New System.Windows.Forms.Panel()
        Me.lsPercentage = New C1.Win.C1List.C1Combo()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lsLine = New C1.Win.C1List.C1Combo()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lsTimeU = New C1.Win.C1List.C1Combo()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lsParameter = New System.Windows.Forms.CheckedListBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.bView = New C1.Win.C1Input.C1Button()
        Me.Graph = New C1.Win.C1Chart.C1Chart()
        Me.Graph2 = New C1.Win.C1Chart.C1Chart()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pReport.SuspendLayout()
        Me.pFilter.SuspendLayout()
        Me.pFilter2.SuspendLayout()
        CType(Me.lsPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "Item Project.BMP")
        Me.IL.Images.SetKeyName(1, "Item Station.BMP")
        '
        'dSave
        '
        Me.dSave.Filter = "Adobe Acrobat Files (*.pdf)|*.PDF"
        Me.dSave.OverwritePrompt = False
        Me.dSave.Title = "Save Report"
        '
        'PDF
        '
        Me.PDF.DocumentInfo.Producer = ""
        Me.PDF.PaperKind = System.Drawing.Printing.PaperKind.A4
        '
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 37)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(224, 212)
        '
        'sReport
        '
        Me.sReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sReport.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sReport.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sReport.Enabled = False
        Me.sReport.Location = New System.Drawing.Point(252, 10)
        Me.sReport.Name = "sReport"
        Me.sReport.Size = New System.Drawing.Size(754, 505)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sReport, Me.sTV})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'lsGroup
        '
        Me.lsGroup.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsGroup.Caption = ""
        Me.lsGroup.CaptionHeight = 17
        Me.lsGroup.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsGroup.ColumnCaptionHeight = 17
        Me.lsGroup.ColumnFooterHeight = 17
        Me.lsGroup.ColumnHeaders = False
        Me.lsGroup.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsGroup.ContentHeight = 16
        Me.lsGroup.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsGroup.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsGroup.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsGroup.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsGroup.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsGroup.EditorHeight = 16
        Me.lsGroup.ExtendRightColumn = True
        Me.lsGroup.Images.Add(CType(resources.GetObject("lsGroup.Images"), System.Drawing.Image))
        Me.lsGroup.ItemHeight = 17
        Me.lsGroup.Location = New System.Drawing.Point(85, 10)
        Me.lsGroup.MatchEntryTimeout = CType(2000, Long)
        Me.lsGroup.MaxDropDownItems = CType(15, Short)
        Me.lsGroup.MaxLength = 32767
        Me.lsGroup.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsGroup.Name = "lsGroup"
        Me.lsGroup.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsGroup.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsGroup.Size = New System.Drawing.Size(155, 22)
        Me.lsGroup.TabIndex = 1
        Me.lsGroup.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsGroup.PropBag = resources.GetString("lsGroup.PropBag")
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
        'TV
        '
        Me.TV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV.CheckBoxes = True
        Me.TV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.TV.HideSelection = False
        Me.TV.HotTracking = True
        Me.TV.ImageIndex = 0
        Me.TV.ImageList = Me.IL
        Me.TV.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TV.Location = New System.Drawing.Point(16, 39)
        Me.TV.Name = "TV"
        Me.TV.SelectedImageIndex = 0
        Me.TV.Size = New System.Drawing.Size(223, 209)
        Me.TV.TabIndex = 2
        '
        'pReport
        '
        Me.pReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pReport.Controls.Add(Me.wReport)
        Me.pReport.Location = New System.Drawing.Point(253, 11)
        Me.pReport.Name = "pReport"
        Me.pReport.Size = New System.Drawing.Size(753, 504)
        Me.pReport.TabIndex = 96
        '
        'wReport
        '
        Me.wReport.Location = New System.Drawing.Point(0, -1)
        Me.wReport.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wReport.Name = "wReport"
        Me.wReport.ScrollBarsEnabled = False
        Me.wReport.Size = New System.Drawing.Size(753, 505)
        Me.wReport.TabIndex = 12
        Me.wReport.Visible = False
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.pFilter2)
        Me.pFilter.Controls.Add(Me.lsLine)
        Me.pFilter.Controls.Add(Me.Label5)
        Me.pFilter.Controls.Add(Me.lsTimeU)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Controls.Add(Me.lsParameter)
        Me.pFilter.Controls.Add(Me.Label6)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.ShapeContainer2)
        Me.pFilter.Location = New System.Drawing.Point(15, 259)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 257)
        Me.pFilter.TabIndex = 117
        '
        'pFilter2
        '
        Me.pFilter2.Controls.Add(Me.lsPercentage)
        Me.pFilter2.Controls.Add(Me.Label8)
        Me.pFilter2.Location = New System.Drawing.Point(0, 235)
        Me.pFilter2.Name = "pFilter2"
        Me.pFilter2.Size = New System.Drawing.Size(225, 22)
        Me.pFilter2.TabIndex = 121
        '
        'lsPercentage
        '
        Me.lsPercentage.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsPercentage.Caption = ""
        Me.lsPercentage.CaptionHeight = 17
        Me.lsPercentage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsPercentage.ColumnCaptionHeight = 17
        Me.lsPercentage.ColumnFooterHeight = 17
        Me.lsPercentage.ColumnHeaders = False
        Me.lsPercentage.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsPercentage.ContentHeight = 16
        Me.lsPercentage.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsPercentage.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsPercentage.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsPercentage.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsPercentage.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsPercentage.EditorHeight = 16
        Me.lsPercentage.ExtendRightColumn = True
        Me.lsPercentage.Images.Add(CType(resources.GetObject("lsPercentage.Images"), System.Drawing.Image))
        Me.lsPercentage.ItemHeight = 17
        Me.lsPercentage.Location = New System.Drawing.Point(125, 0)
        Me.lsPercentage.MatchEntryTimeout = CType(2000, Long)
        Me.lsPercentage.MaxDropDownItems = CType(15, Short)
        Me.lsPercentage.MaxLength = 32767
        Me.lsPercentage.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsPercentage.Name = "lsPercentage"
        Me.lsPercentage.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsPercentage.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsPercentage.Size = New System.Drawing.Size(100, 22)
        Me.lsPercentage.TabIndex = 10
        Me.lsPercentage.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsPercentage.PropBag = resources.GetString("lsPercentage.PropBag")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(-3, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 13)
        Me.Label8.TabIndex = 66
        Me.Label8.Text = "Percentage Style :"
        '
        'lsLine
        '
        Me.lsLine.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsLine.Caption = ""
        Me.lsLine.CaptionHeight = 17
        Me.lsLine.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsLine.ColumnCaptionHeight = 17
        Me.lsLine.ColumnFooterHeight = 17
        Me.lsLine.ColumnHeaders = False
        Me.lsLine.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsLine.ContentHeight = 16
        Me.lsLine.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsLine.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsLine.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsLine.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsLine.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsLine.EditorHeight = 16
        Me.lsLine.ExtendRightColumn = True
        Me.lsLine.Images.Add(CType(resources.GetObject("lsLine.Images"), System.Drawing.Image))
        Me.lsLine.ItemHeight = 17
        Me.lsLine.Location = New System.Drawing.Point(125, 208)
        Me.lsLine.MatchEntryTimeout = CType(2000, Long)
        Me.lsLine.MaxDropDownItems = CType(15, Short)
        Me.lsLine.MaxLength = 32767
        Me.lsLine.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsLine.Name = "lsLine"
        Me.lsLine.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsLine.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsLine.Size = New System.Drawing.Size(100, 22)
        Me.lsLine.TabIndex = 9
        Me.lsLine.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsLine.PropBag = resources.GetString("lsLine.PropBag")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(-3, 212)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Line Style :"
        '
        'lsTimeU
        '
        Me.lsTimeU.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsTimeU.Caption = ""
        Me.lsTimeU.CaptionHeight = 17
        Me.lsTimeU.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsTimeU.ColumnCaptionHeight = 17
        Me.lsTimeU.ColumnFooterHeight = 17
        Me.lsTimeU.ColumnHeaders = False
        Me.lsTimeU.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsTimeU.ContentHeight = 16
        Me.lsTimeU.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsTimeU.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsTimeU.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsTimeU.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsTimeU.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsTimeU.EditorHeight = 16
        Me.lsTimeU.ExtendRightColumn = True
        Me.lsTimeU.Images.Add(CType(resources.GetObject("lsTimeU.Images"), System.Drawing.Image))
        Me.lsTimeU.ItemHeight = 17
        Me.lsTimeU.Location = New System.Drawing.Point(125, 181)
        Me.lsTimeU.MatchEntryTimeout = CType(2000, Long)
        Me.lsTimeU.MaxDropDownItems = CType(15, Short)
        Me.lsTimeU.MaxLength = 32767
        Me.lsTimeU.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsTimeU.Name = "lsTimeU"
        Me.lsTimeU.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsTimeU.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsTimeU.Size = New System.Drawing.Size(100, 22)
        Me.lsTimeU.TabIndex = 7
        Me.lsTimeU.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsTimeU.PropBag = resources.GetString("lsTimeU.PropBag")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 185)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "Average By :"
        '
        'lsParameter
        '
        Me.lsParameter.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsParameter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lsParameter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsParameter.FormattingEnabled = True
        Me.lsParameter.Location = New System.Drawing.Point(3, 16)
        Me.lsParameter.Name = "lsParameter"
        Me.lsParameter.Size = New System.Drawing.Size(219, 112)
        Me.lsParameter.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(-3, -3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "Parameter :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 158)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "to"
        '
        'lsDate2
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate2.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.Location = New System.Drawing.Point(125, 154)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 6
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Middle
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'lsDate1
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate1.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.Location = New System.Drawing.Point(0, 154)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 5
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Middle
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 135)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 4
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(225, 257)
        Me.ShapeContainer2.TabIndex = 60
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
        Me.RectangleShape1.Size = New System.Drawing.Size(224, 117)
        '
        'bSave
        '
        Me.bSave.Enabled = False
        Me.bSave.Location = New System.Drawing.Point(252, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 13
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 14
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 11
        Me.bView.Text = "View Report"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Graph
        '
        Me.Graph.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Graph.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph.Location = New System.Drawing.Point(252, 10)
        Me.Graph.Name = "Graph"
        Me.Graph.PropBag = resources.GetString("Graph.PropBag")
        Me.Graph.Size = New System.Drawing.Size(755, 506)
        Me.Graph.TabIndex = 118
        Me.Graph.Visible = False
        '
        'Graph2
        '
        Me.Graph2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.Graph2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph2.Location = New System.Drawing.Point(252, 10)
        Me.Graph2.Name = "Graph2"
        Me.Graph2.PropBag = resources.GetString("Graph2.PropBag")
        Me.Graph2.Size = New System.Drawing.Size(755, 506)
        Me.Graph2.TabIndex = 119
        Me.Graph2.Visible = False
        '
        'fReportPZ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.Graph2)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.pReport)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fReportPZ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pReport.ResumeLayout(False)
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        Me.pFilter2.ResumeLayout(False)
        Me.pFilter2.PerformLayout()
        CType(Me.lsPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsTimeU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents dSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PDF As C1.C1Pdf.C1PdfDocument
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sReport As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents pReport As System.Windows.Forms.Panel
    Friend WithEvents wReport As System.Windows.Forms.WebBrowser
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents lsParameter As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents lsTimeU As C1.Win.C1List.C1Combo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pFilter2 As System.Windows.Forms.Panel
    Friend WithEvents lsPercentage As C1.Win.C1List.C1Combo
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents lsLine As C1.Win.C1List.C1Combo
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Graph2 As C1.Win.C1Chart.C1Chart
End Class
