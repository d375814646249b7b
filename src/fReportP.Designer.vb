<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fReportP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fReportP))
        Me.sReport = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Graph = New C1.Win.C1Chart.C1Chart()
        Me.pFilter = New System.Windows.Forms.Panel()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.cViewS = New System.Windows.Forms.CheckBox()
        Me.lsParameter3 = New C1.Win.C1List.C1Combo()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lsParameter2 = New C1.Win.C1List.C1Combo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsParameter = New C1.Win.C1List.C1Combo()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pReport = New System.Windows.Forms.Panel()
        Me.wReport = New System.Windows.Forms.WebBrowser()
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.dSave = New System.Windows.Forms.SaveFileDialog()
        Me.PDF = New C1.C1Pdf.C1PdfDocument()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.bView = New C1.Win.C1Input.C1Button()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.Graph2 = New C1.Win.C1Chart.C1Chart()
        Me.Graph3 = New C1.Win.C1Chart.C1Chart()
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsParameter3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsParameter2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsParameter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pReport.SuspendLayout()
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 10)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(224, 361)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sTV, Me.sReport})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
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
        Me.Graph.TabIndex = 49
        Me.Graph.Visible = False
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.Label7)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.cViewS)
        Me.pFilter.Controls.Add(Me.lsParameter3)
        Me.pFilter.Controls.Add(Me.Label3)
        Me.pFilter.Controls.Add(Me.lsParameter2)
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsParameter)
        Me.pFilter.Controls.Add(Me.Label2)
        Me.pFilter.Location = New System.Drawing.Point(15, 377)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 139)
        Me.pFilter.TabIndex = 50
        '
        'lsDate2
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate2.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.Location = New System.Drawing.Point(125, 99)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 6
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 80)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 4
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(105, 103)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "to"
        '
        'lsDate1
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate1.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.Location = New System.Drawing.Point(0, 99)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 5
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cViewS
        '
        Me.cViewS.AutoSize = True
        Me.cViewS.Checked = True
        Me.cViewS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cViewS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cViewS.Location = New System.Drawing.Point(0, 125)
        Me.cViewS.Name = "cViewS"
        Me.cViewS.Size = New System.Drawing.Size(129, 17)
        Me.cViewS.TabIndex = 16
        Me.cViewS.Text = "View Stratification"
        Me.cViewS.UseVisualStyleBackColor = True
        '
        'lsParameter3
        '
        Me.lsParameter3.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsParameter3.Caption = ""
        Me.lsParameter3.CaptionHeight = 17
        Me.lsParameter3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsParameter3.ColumnCaptionHeight = 17
        Me.lsParameter3.ColumnFooterHeight = 17
        Me.lsParameter3.ColumnHeaders = False
        Me.lsParameter3.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsParameter3.ContentHeight = 16
        Me.lsParameter3.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsParameter3.DisplayMember = "CategoryDN"
        Me.lsParameter3.DropdownPosition = C1.Win.C1List.DropdownPositionEnum.LeftDown
        Me.lsParameter3.DropDownWidth = 300
        Me.lsParameter3.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsParameter3.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsParameter3.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsParameter3.EditorHeight = 16
        Me.lsParameter3.ExtendRightColumn = True
        Me.lsParameter3.Images.Add(CType(resources.GetObject("lsParameter3.Images"), System.Drawing.Image))
        Me.lsParameter3.ItemHeight = 17
        Me.lsParameter3.Location = New System.Drawing.Point(85, 54)
        Me.lsParameter3.MatchEntryTimeout = CType(2000, Long)
        Me.lsParameter3.MaxDropDownItems = CType(15, Short)
        Me.lsParameter3.MaxLength = 32767
        Me.lsParameter3.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsParameter3.Name = "lsParameter3"
        Me.lsParameter3.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsParameter3.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsParameter3.Size = New System.Drawing.Size(140, 22)
        Me.lsParameter3.TabIndex = 3
        Me.lsParameter3.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsParameter3.PropBag = resources.GetString("lsParameter3.PropBag")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(-3, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "Sample Prm. :"
        '
        'lsParameter2
        '
        Me.lsParameter2.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsParameter2.Caption = ""
        Me.lsParameter2.CaptionHeight = 17
        Me.lsParameter2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsParameter2.ColumnCaptionHeight = 17
        Me.lsParameter2.ColumnFooterHeight = 17
        Me.lsParameter2.ColumnHeaders = False
        Me.lsParameter2.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsParameter2.ContentHeight = 16
        Me.lsParameter2.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsParameter2.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsParameter2.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsParameter2.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsParameter2.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsParameter2.EditorHeight = 16
        Me.lsParameter2.ExtendRightColumn = True
        Me.lsParameter2.Images.Add(CType(resources.GetObject("lsParameter2.Images"), System.Drawing.Image))
        Me.lsParameter2.ItemHeight = 17
        Me.lsParameter2.Location = New System.Drawing.Point(85, 27)
        Me.lsParameter2.MatchEntryTimeout = CType(2000, Long)
        Me.lsParameter2.MaxDropDownItems = CType(15, Short)
        Me.lsParameter2.MaxLength = 32767
        Me.lsParameter2.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsParameter2.Name = "lsParameter2"
        Me.lsParameter2.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsParameter2.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsParameter2.Size = New System.Drawing.Size(140, 22)
        Me.lsParameter2.TabIndex = 2
        Me.lsParameter2.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsParameter2.PropBag = resources.GetString("lsParameter2.PropBag")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(-3, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Parameter 2 :"
        '
        'lsParameter
        '
        Me.lsParameter.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.lsParameter.Caption = ""
        Me.lsParameter.CaptionHeight = 17
        Me.lsParameter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.lsParameter.ColumnCaptionHeight = 17
        Me.lsParameter.ColumnFooterHeight = 17
        Me.lsParameter.ColumnHeaders = False
        Me.lsParameter.ComboStyle = C1.Win.C1List.ComboStyleEnum.DropdownList
        Me.lsParameter.ContentHeight = 16
        Me.lsParameter.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.lsParameter.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.lsParameter.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsParameter.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsParameter.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsParameter.EditorHeight = 16
        Me.lsParameter.ExtendRightColumn = True
        Me.lsParameter.Images.Add(CType(resources.GetObject("lsParameter.Images"), System.Drawing.Image))
        Me.lsParameter.ItemHeight = 17
        Me.lsParameter.Location = New System.Drawing.Point(85, 0)
        Me.lsParameter.MatchEntryTimeout = CType(2000, Long)
        Me.lsParameter.MaxDropDownItems = CType(15, Short)
        Me.lsParameter.MaxLength = 32767
        Me.lsParameter.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.lsParameter.Name = "lsParameter"
        Me.lsParameter.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.lsParameter.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.lsParameter.Size = New System.Drawing.Size(140, 22)
        Me.lsParameter.TabIndex = 1
        Me.lsParameter.VisualStyle = C1.Win.C1List.VisualStyle.Office2007Blue
        Me.lsParameter.PropBag = resources.GetString("lsParameter.PropBag")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(-3, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Parameter 1 :"
        '
        'pReport
        '
        Me.pReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.pReport.Controls.Add(Me.wReport)
        Me.pReport.Location = New System.Drawing.Point(253, 11)
        Me.pReport.Name = "pReport"
        Me.pReport.Size = New System.Drawing.Size(753, 504)
        Me.pReport.TabIndex = 94
        '
        'wReport
        '
        Me.wReport.Location = New System.Drawing.Point(0, -1)
        Me.wReport.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wReport.Name = "wReport"
        Me.wReport.ScrollBarsEnabled = False
        Me.wReport.Size = New System.Drawing.Size(753, 505)
        Me.wReport.TabIndex = 18
        Me.wReport.Visible = False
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
        'bSave
        '
        Me.bSave.Enabled = False
        Me.bSave.Location = New System.Drawing.Point(252, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 19
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 20
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 17
        Me.bView.Text = "View Report"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'TV
        '
        Me.TV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.TV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.TV.HideSelection = False
        Me.TV.HotTracking = True
        Me.TV.ImageIndex = 0
        Me.TV.ImageList = Me.IL
        Me.TV.ItemHeight = 16
        Me.TV.LineColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.TV.Location = New System.Drawing.Point(16, 12)
        Me.TV.Name = "TV"
        Me.TV.SelectedImageIndex = 0
        Me.TV.Size = New System.Drawing.Size(222, 358)
        Me.TV.TabIndex = 0
        '
        'Graph2
        '
        Me.Graph2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Graph2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph2.Location = New System.Drawing.Point(252, 241)
        Me.Graph2.Name = "Graph2"
        Me.Graph2.PropBag = resources.GetString("Graph2.PropBag")
        Me.Graph2.Size = New System.Drawing.Size(755, 275)
        Me.Graph2.TabIndex = 96
        Me.Graph2.Visible = False
        '
        'Graph3
        '
        Me.Graph3.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Graph3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Graph3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.Graph3.Location = New System.Drawing.Point(252, 241)
        Me.Graph3.Name = "Graph3"
        Me.Graph3.PropBag = resources.GetString("Graph3.PropBag")
        Me.Graph3.Size = New System.Drawing.Size(755, 275)
        Me.Graph3.TabIndex = 97
        Me.Graph3.Visible = False
        '
        'fReportP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.Graph3)
        Me.Controls.Add(Me.Graph2)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.pReport)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "fReportP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Daily Report (Field)"
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsParameter3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsParameter2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsParameter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pReport.ResumeLayout(False)
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sReport As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Graph As C1.Win.C1Chart.C1Chart
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents cViewS As System.Windows.Forms.CheckBox
    Friend WithEvents lsParameter3 As C1.Win.C1List.C1Combo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lsParameter2 As C1.Win.C1List.C1Combo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsParameter As C1.Win.C1List.C1Combo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pReport As System.Windows.Forms.Panel
    Friend WithEvents wReport As System.Windows.Forms.WebBrowser
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents dSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PDF As C1.C1Pdf.C1PdfDocument
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents Graph2 As C1.Win.C1Chart.C1Chart
    Friend WithEvents Graph3 As C1.Win.C1Chart.C1Chart
End Class
