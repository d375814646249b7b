<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDataE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDataE))
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.bFile = New C1.Win.C1Input.C1Button()
        Me.bExport = New C1.Win.C1Input.C1Button()
        Me.tFile = New C1.Win.C1Input.C1TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dFile = New System.Windows.Forms.SaveFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lsTab = New System.Windows.Forms.CheckedListBox()
        Me.sbStatus = New C1.Win.C1Ribbon.C1StatusBar()
        Me.lStatus = New C1.Win.C1Ribbon.RibbonLabel()
        Me.rProgressL1 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.rProgress = New C1.Win.C1Ribbon.RibbonProgressBar()
        Me.rProgressL2 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.IL = New System.Windows.Forms.ImageList(Me.components)
        Me.pFilter = New System.Windows.Forms.Panel()
        Me.TV = New System.Windows.Forms.TreeView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lsDate2 = New C1.Win.C1Input.C1DateEdit()
        Me.lsDate1 = New C1.Win.C1Input.C1DateEdit()
        Me.cRangeD = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.tFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFilter.SuspendLayout()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.RectangleShape1.Size = New System.Drawing.Size(518, 43)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sTV, Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(549, 376)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 80)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(225, 261)
        '
        'bFile
        '
        Me.bFile.Location = New System.Drawing.Point(389, 20)
        Me.bFile.Name = "bFile"
        Me.bFile.Size = New System.Drawing.Size(25, 24)
        Me.bFile.TabIndex = 1
        Me.bFile.Text = "..."
        Me.bFile.UseVisualStyleBackColor = True
        Me.bFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bExport
        '
        Me.bExport.Location = New System.Drawing.Point(420, 20)
        Me.bExport.Name = "bExport"
        Me.bExport.Size = New System.Drawing.Size(100, 24)
        Me.bExport.TabIndex = 2
        Me.bExport.Text = "Start Export"
        Me.bExport.UseVisualStyleBackColor = True
        Me.bExport.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'tFile
        '
        Me.tFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tFile.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.tFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tFile.Location = New System.Drawing.Point(103, 21)
        Me.tFile.MaxLength = 0
        Me.tFile.Name = "tFile"
        Me.tFile.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.tFile.Size = New System.Drawing.Size(280, 22)
        Me.tFile.TabIndex = 0
        Me.tFile.Tag = Nothing
        Me.tFile.TextDetached = True
        Me.tFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Export File :"
        '
        'dFile
        '
        Me.dFile.Filter = "MS Excel Files (*.xlsx)|*.XLSX"
        Me.dFile.OverwritePrompt = False
        Me.dFile.Title = "Export To Template"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Data List :"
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
        Me.lsTab.Size = New System.Drawing.Size(221, 256)
        Me.lsTab.TabIndex = 3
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
        Me.rProgress.Maximum = 257
        Me.rProgress.Name = "rProgress"
        Me.rProgress.Step = 1
        Me.rProgress.Visible = False
        Me.rProgress.Width = 261
        '
        'rProgressL2
        '
        Me.rProgressL2.Name = "rProgressL2"
        Me.rProgressL2.Visible = False
        '
        'IL
        '
        Me.IL.ImageStream = CType(resources.GetObject("IL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IL.TransparentColor = System.Drawing.Color.Transparent
        Me.IL.Images.SetKeyName(0, "Item Project.BMP")
        Me.IL.Images.SetKeyName(1, "Item Station.BMP")
        '
        'pFilter
        '
        Me.pFilter.Controls.Add(Me.TV)
        Me.pFilter.Controls.Add(Me.Label4)
        Me.pFilter.Controls.Add(Me.lsDate2)
        Me.pFilter.Controls.Add(Me.lsDate1)
        Me.pFilter.Controls.Add(Me.cRangeD)
        Me.pFilter.Controls.Add(Me.ShapeContainer2)
        Me.pFilter.Location = New System.Drawing.Point(253, 80)
        Me.pFilter.Name = "pFilter"
        Me.pFilter.Size = New System.Drawing.Size(281, 262)
        Me.pFilter.TabIndex = 30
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
        Me.TV.Location = New System.Drawing.Point(1, 2)
        Me.TV.Name = "TV"
        Me.TV.SelectedImageIndex = 0
        Me.TV.Size = New System.Drawing.Size(279, 213)
        Me.TV.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(133, 244)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "to"
        '
        'lsDate2
        '
        Me.lsDate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lsDate2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.lsDate2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsDate2.Calendar.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lsDate2.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate2.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate2.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate2.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate2.Location = New System.Drawing.Point(156, 240)
        Me.lsDate2.Name = "lsDate2"
        Me.lsDate2.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate2.Size = New System.Drawing.Size(125, 22)
        Me.lsDate2.TabIndex = 7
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
        Me.lsDate1.Calendar.VisualStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.Calendar.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        Me.lsDate1.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate1.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.lsDate1.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.lsDate1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.lsDate1.Location = New System.Drawing.Point(0, 240)
        Me.lsDate1.Name = "lsDate1"
        Me.lsDate1.Padding = New System.Windows.Forms.Padding(2, 2, 0, 1)
        Me.lsDate1.Size = New System.Drawing.Size(125, 22)
        Me.lsDate1.TabIndex = 6
        Me.lsDate1.Tag = Nothing
        Me.lsDate1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.lsDate1.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'cRangeD
        '
        Me.cRangeD.AutoSize = True
        Me.cRangeD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRangeD.Location = New System.Drawing.Point(0, 221)
        Me.cRangeD.Name = "cRangeD"
        Me.cRangeD.Size = New System.Drawing.Size(98, 17)
        Me.cRangeD.TabIndex = 5
        Me.cRangeD.Text = "Date Range :"
        Me.cRangeD.UseVisualStyleBackColor = True
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape2})
        Me.ShapeContainer2.Size = New System.Drawing.Size(281, 262)
        Me.ShapeContainer2.TabIndex = 0
        Me.ShapeContainer2.TabStop = False
        '
        'RectangleShape2
        '
        Me.RectangleShape2.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.RectangleShape2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.RectangleShape2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.RectangleShape2.Enabled = False
        Me.RectangleShape2.Location = New System.Drawing.Point(0, 0)
        Me.RectangleShape2.Name = "RectangleShape2"
        Me.RectangleShape2.Size = New System.Drawing.Size(280, 216)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(250, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Projects / Stations :"
        '
        'fDataE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(549, 376)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pFilter)
        Me.Controls.Add(Me.sbStatus)
        Me.Controls.Add(Me.lsTab)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.bFile)
        Me.Controls.Add(Me.bExport)
        Me.Controls.Add(Me.tFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fDataE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export To MS Excel"
        CType(Me.tFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFilter.ResumeLayout(False)
        Me.pFilter.PerformLayout()
        CType(Me.lsDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lsDate1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents bFile As C1.Win.C1Input.C1Button
    Friend WithEvents bExport As C1.Win.C1Input.C1Button
    Friend WithEvents tFile As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents lsTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents sbStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lStatus As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgressL1 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgress As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents rProgressL2 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents IL As System.Windows.Forms.ImageList
    Friend WithEvents pFilter As System.Windows.Forms.Panel
    Friend WithEvents TV As System.Windows.Forms.TreeView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lsDate2 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents lsDate1 As C1.Win.C1Input.C1DateEdit
    Friend WithEvents cRangeD As System.Windows.Forms.CheckBox
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents RectangleShape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
