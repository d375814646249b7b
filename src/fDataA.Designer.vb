<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDataA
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDataA))
        Dim Style1 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style2 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style3 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style4 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style5 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style6 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style7 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style8 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style9 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style10 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style11 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style12 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style13 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style14 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style15 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Dim Style16 As C1.Win.C1TrueDBGrid.Style = New C1.Win.C1TrueDBGrid.Style
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.lsGroup = New C1.Win.C1List.C1Combo
        Me.cGroup = New System.Windows.Forms.CheckBox
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.TV = New System.Windows.Forms.TreeView
        Me.pFilter = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit
        Me.cRangeD = New System.Windows.Forms.CheckBox
        Me.bView = New C1.Win.C1Input.C1Button
        Me.bClose = New C1.Win.C1Input.C1Button
        Me.bRefresh = New C1.Win.C1Input.C1Button
        Me.bSave = New C1.Win.C1Input.C1Button
        Me.bSetPS = New C1.Win.C1Input.C1Button
        Me.bDelete = New C1.Win.C1Input.C1Button
        Me.tData = New C1.Win.C1Command.C1DockingTab
        Me.pData = New System.Windows.Forms.Panel
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Me.gDataP = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown
        Me.gDataS = New C1.Win.C1TrueDBGrid.C1TrueDBDropdown
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pData.SuspendLayout()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "Item Project.BMP")
        Me.IL.Images.SetKeyName(1, "Item Station.BMP")
        Me.IL.Images.SetKeyName(2, "Item Calendar.BMP")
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
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 37)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(224, 433)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sTV})
        Me.ShapeContainer1.Size = New System.Drawing.Size(1020, 555)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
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
        Me.TV.Size = New System.Drawing.Size(223, 430)
        Me.TV.TabIndex = 2
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.Label1)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Location = New System.Drawing.Point(15, 476)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(225, 40)
        Me.pFilter.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(105, 22)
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
        Me.lsDate2.Calendar.ShowToday = True
        Me.lsDate2.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate2.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.Location = New System.Drawing.Point(125, 18)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 5
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'lsDate1
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate1.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate1.Calendar.ShowToday = True
        Me.lsDate1.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.DisplayFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.DisplayFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.EditFormat.FormatType = C1.Win.C1Input.FormatTypeEnum.ShortDate
        Me.lsDate1.EditFormat.Inherit = CType(((((C1.Win.C1Input.FormatInfoInheritFlags.NullText Or C1.Win.C1Input.FormatInfoInheritFlags.EmptyAsNull) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimStart) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.TrimEnd) _
                    Or C1.Win.C1Input.FormatInfoInheritFlags.CalendarType), C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.Location = New System.Drawing.Point(0, 18)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 4
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, -1)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 3
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'bView
        '
        Me.bView.Location = New System.Drawing.Point(15, 525)
        Me.bView.Name = "bView"
        Me.bView.Size = New System.Drawing.Size(225, 25)
        Me.bView.TabIndex = 6
        Me.bView.Text = "View Data"
        Me.bView.UseVisualStyleBackColor = True
        Me.bView.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(907, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 13
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bRefresh
        '
        Me.bRefresh.Location = New System.Drawing.Point(358, 525)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(100, 25)
        Me.bRefresh.TabIndex = 10
        Me.bRefresh.Text = "Refresh"
        Me.bRefresh.UseVisualStyleBackColor = True
        Me.bRefresh.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(252, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 9
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSetPS
        '
        Me.bSetPS.Location = New System.Drawing.Point(570, 525)
        Me.bSetPS.Name = "bSetPS"
        Me.bSetPS.Size = New System.Drawing.Size(100, 25)
        Me.bSetPS.TabIndex = 12
        Me.bSetPS.Text = "Set Project"
        Me.bSetPS.UseVisualStyleBackColor = True
        Me.bSetPS.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bDelete
        '
        Me.bDelete.Location = New System.Drawing.Point(464, 525)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.Size = New System.Drawing.Size(100, 25)
        Me.bDelete.TabIndex = 11
        Me.bDelete.Text = "Delete Rows"
        Me.bDelete.UseVisualStyleBackColor = True
        Me.bDelete.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'tData
        '
        Me.tData.HotTrack = True
        Me.tData.Location = New System.Drawing.Point(252, 10)
        Me.tData.Name = "tData"
        Me.tData.SelectedIndex = 2
        Me.tData.Size = New System.Drawing.Size(756, 506)
        Me.tData.TabIndex = 7
        Me.tData.TabsCanFocus = False
        Me.tData.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FitToText
        Me.tData.TabsSpacing = 3
        Me.tData.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.tData.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.tData.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'pData
        '
        Me.pData.Controls.Add(Me.gData)
        Me.pData.Location = New System.Drawing.Point(253, 35)
        Me.pData.Name = "pData"
        Me.pData.Size = New System.Drawing.Size(754, 480)
        Me.pData.TabIndex = 14
        '
        'gData
        '
        Me.gData.AllowAddNew = True
        Me.gData.AllowColMove = False
        Me.gData.AllowColSelect = False
        Me.gData.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gData.AllowSort = False
        Me.gData.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gData.CaptionHeight = 17
        Me.gData.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gData.Images.Add(CType(resources.GetObject("gData.Images"), System.Drawing.Image))
        Me.gData.Location = New System.Drawing.Point(0, 0)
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
        Me.gData.Size = New System.Drawing.Size(754, 480)
        Me.gData.TabIndex = 8
        Me.gData.Text = "C1TrueDBGrid1"
        Me.gData.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'gDataP
        '
        Me.gDataP.AllowColMove = True
        Me.gDataP.AllowColSelect = True
        Me.gDataP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.AllRows
        Me.gDataP.AlternatingRows = True
        Me.gDataP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataP.CaptionHeight = 17
        Me.gDataP.CaptionStyle = Style1
        Me.gDataP.ColumnCaptionHeight = 17
        Me.gDataP.ColumnFooterHeight = 17
        Me.gDataP.ColumnHeaders = False
        Me.gDataP.DisplayMember = "Name"
        Me.gDataP.EvenRowStyle = Style2
        Me.gDataP.FetchRowStyles = False
        Me.gDataP.FooterStyle = Style3
        Me.gDataP.HeadingStyle = Style4
        Me.gDataP.HighLightRowStyle = Style5
        Me.gDataP.Location = New System.Drawing.Point(15, 37)
        Me.gDataP.Name = "gDataP"
        Me.gDataP.OddRowStyle = Style6
        Me.gDataP.PropBag = resources.GetString("gDataP.PropBag")
        Me.gDataP.RecordSelectorStyle = Style7
        Me.gDataP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataP.RowHeight = 17
        Me.gDataP.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataP.ScrollTips = False
        Me.gDataP.Size = New System.Drawing.Size(175, 150)
        Me.gDataP.Style = Style8
        Me.gDataP.TabIndex = 15
        Me.gDataP.TabStop = False
        Me.gDataP.ValueMember = "ID"
        Me.gDataP.ValueTranslate = True
        Me.gDataP.Visible = False
        '
        'gDataS
        '
        Me.gDataS.AllowColMove = True
        Me.gDataS.AllowColSelect = True
        Me.gDataS.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.AllRows
        Me.gDataS.AlternatingRows = True
        Me.gDataS.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataS.CaptionHeight = 17
        Me.gDataS.CaptionStyle = Style9
        Me.gDataS.ColumnCaptionHeight = 17
        Me.gDataS.ColumnFooterHeight = 17
        Me.gDataS.ColumnHeaders = False
        Me.gDataS.DisplayMember = "Name"
        Me.gDataS.EvenRowStyle = Style10
        Me.gDataS.FetchRowStyles = False
        Me.gDataS.FooterStyle = Style11
        Me.gDataS.HeadingStyle = Style12
        Me.gDataS.HighLightRowStyle = Style13
        Me.gDataS.Location = New System.Drawing.Point(15, 193)
        Me.gDataS.Name = "gDataS"
        Me.gDataS.OddRowStyle = Style14
        Me.gDataS.PropBag = resources.GetString("gDataS.PropBag")
        Me.gDataS.RecordSelectorStyle = Style15
        Me.gDataS.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataS.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
        Me.gDataS.RowHeight = 17
        Me.gDataS.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.gDataS.ScrollTips = False
        Me.gDataS.Size = New System.Drawing.Size(300, 250)
        Me.gDataS.Style = Style16
        Me.gDataS.TabIndex = 16
        Me.gDataS.TabStop = False
        Me.gDataS.ValueMember = "ID"
        Me.gDataS.ValueTranslate = True
        Me.gDataS.Visible = False
        '
        'fDataA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1020, 555)
        Me.Controls.Add(Me.gDataS)
        Me.Controls.Add(Me.gDataP)
        Me.Controls.Add(Me.pData)
        Me.Controls.Add(Me.tData)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bSetPS)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bRefresh)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.bView)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fDataA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data (All Categories)"
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pData.ResumeLayout(False)
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents bView As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bRefresh As C1.Win.C1Input.C1Button
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bSetPS As C1.Win.C1Input.C1Button
    Friend WithEvents bDelete As C1.Win.C1Input.C1Button
    Friend WithEvents tData As C1.Win.C1Command.C1DockingTab
    Friend WithEvents pData As System.Windows.Forms.Panel
    Friend WithEvents gDataP As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents gDataS As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
End Class
