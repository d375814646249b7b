<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fGraphCS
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fGraphCS))
        Me.lsGroup = New C1.Win.C1List.C1Combo()
        Me.cGroup = New System.Windows.Forms.CheckBox()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.bCalculate = New C1.Win.C1Input.C1Button()
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.sbStatus = New C1.Win.C1Ribbon.C1StatusBar()
        Me.lStatus = New C1.Win.C1Ribbon.RibbonLabel()
        Me.rProgressL1 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.rProgress = New C1.Win.C1Ribbon.RibbonProgressBar()
        Me.rProgressL2 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.TV = New System.Windows.Forms.TreeView()
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.sTV.Size = New System.Drawing.Size(224, 218)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sTV})
        Me.ShapeContainer1.Size = New System.Drawing.Size(255, 370)
        Me.ShapeContainer1.TabIndex = 4
        Me.ShapeContainer1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(120, 283)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "to"
        '
        'lsDate2
        '
        '
        '
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        '
        '
        '
        '
        '
        '
        Me.lsDate2.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate2.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        '
        '
        Me.lsDate2.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate2.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        '
        '
        '
        Me.lsDate2.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate2.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.Location = New System.Drawing.Point(140, 279)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(100, 22)
        Me.lsDate2.TabIndex = 5
        Me.lsDate2.Tag = Nothing
        Me.lsDate2.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Middle
        Me.lsDate2.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'lsDate1
        '
        '
        '
        '
        Me.lsDate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        '
        '
        '
        '
        '
        '
        Me.lsDate1.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate1.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        '
        '
        Me.lsDate1.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate1.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        '
        '
        '
        Me.lsDate1.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate1.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.Location = New System.Drawing.Point(15, 279)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(100, 22)
        Me.lsDate1.TabIndex = 4
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Middle
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(15, 260)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 3
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'bCalculate
        '
        Me.bCalculate.Location = New System.Drawing.Point(15, 310)
        Me.bCalculate.Name = "bCalculate"
        Me.bCalculate.Size = New System.Drawing.Size(225, 25)
        Me.bCalculate.TabIndex = 6
        Me.bCalculate.Text = "Calculate Stratification"
        Me.bCalculate.UseVisualStyleBackColor = True
        Me.bCalculate.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "Item Project.BMP")
        Me.IL.Images.SetKeyName(1, "Item Station.BMP")
        Me.IL.Images.SetKeyName(2, "Item Calendar.BMP")
        '
        'sbStatus
        '
        Me.sbStatus.LeftPaneItems.Add(Me.lStatus)
        Me.sbStatus.Name = "sbStatus"
        Me.sbStatus.RightPaneItems.Add(Me.rProgressL1)
        Me.sbStatus.RightPaneItems.Add(Me.rProgress)
        Me.sbStatus.RightPaneItems.Add(Me.rProgressL2)
        '
        'lStatus
        '
        Me.lStatus.Name = "lStatus"
        '
        'rProgressL1
        '
        Me.rProgressL1.Name = "rProgressL1"
        Me.rProgressL1.Visible = False
        '
        'rProgress
        '
        Me.rProgress.Maximum = 105
        Me.rProgress.Name = "rProgress"
        Me.rProgress.Step = 1
        Me.rProgress.Visible = False
        Me.rProgress.Width = 109
        '
        'rProgressL2
        '
        Me.rProgressL2.Name = "rProgressL2"
        Me.rProgressL2.Visible = False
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
        Me.TV.Size = New System.Drawing.Size(223, 215)
        Me.TV.TabIndex = 2
        '
        'fGraphCS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(255, 370)
        Me.Controls.Add(Me.TV)
        Me.Controls.Add(Me.sbStatus)
        Me.Controls.Add(Me.bCalculate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lsDate2)
        Me.Controls.Add(Me.lsDate1)
        Me.Controls.Add(Me.cRangeD)
        Me.Controls.Add(Me.lsGroup)
        Me.Controls.Add(Me.cGroup)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fGraphCS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calculate Stratification"
        CType(Me.lsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsGroup As C1.Win.C1List.C1Combo
    Friend WithEvents cGroup As System.Windows.Forms.CheckBox
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents bCalculate As C1.Win.C1Input.C1Button
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents sbStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lStatus As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgressL1 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgress As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents rProgressL2 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents TV As System.Windows.Forms.TreeView
End Class
