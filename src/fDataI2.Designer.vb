<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fDataI2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fDataI2))
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sData = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sTV = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.bFile = New C1.Win.C1Input.C1Button()
        Me.bImport = New C1.Win.C1Input.C1Button()
        Me.tFile = New C1.Win.C1Input.C1TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lsTab = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gData = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.cLimit = New System.Windows.Forms.CheckBox()
        Me.sbStatus = New C1.Win.C1Ribbon.C1StatusBar()
        Me.lStatus = New C1.Win.C1Ribbon.RibbonLabel()
        Me.rProgressL1 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.rProgress = New C1.Win.C1Ribbon.RibbonProgressBar()
        Me.rProgressL2 = New C1.Win.C1Ribbon.RibbonLabel()
        Me.dFile = New System.Windows.Forms.OpenFileDialog()
        CType(Me.tFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.RectangleShape1.Size = New System.Drawing.Size(644, 43)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sData, Me.sTV, Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(675, 425)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'sData
        '
        Me.sData.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sData.Enabled = False
        Me.sData.Location = New System.Drawing.Point(212, 80)
        Me.sData.Name = "sData"
        Me.sData.Size = New System.Drawing.Size(447, 310)
        '
        'sTV
        '
        Me.sTV.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.sTV.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.sTV.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sTV.Enabled = False
        Me.sTV.Location = New System.Drawing.Point(15, 80)
        Me.sTV.Name = "sTV"
        Me.sTV.Size = New System.Drawing.Size(184, 293)
        '
        'bFile
        '
        Me.bFile.Location = New System.Drawing.Point(514, 20)
        Me.bFile.Name = "bFile"
        Me.bFile.Size = New System.Drawing.Size(25, 24)
        Me.bFile.TabIndex = 1
        Me.bFile.Text = "..."
        Me.bFile.UseVisualStyleBackColor = True
        Me.bFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'bImport
        '
        Me.bImport.Location = New System.Drawing.Point(545, 20)
        Me.bImport.Name = "bImport"
        Me.bImport.Size = New System.Drawing.Size(100, 24)
        Me.bImport.TabIndex = 2
        Me.bImport.Text = "Start Import"
        Me.bImport.UseVisualStyleBackColor = True
        Me.bImport.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'tFile
        '
        Me.tFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.tFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.tFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tFile.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(110, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.tFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.tFile.Location = New System.Drawing.Point(120, 21)
        Me.tFile.MaxLength = 0
        Me.tFile.Name = "tFile"
        Me.tFile.Padding = New System.Windows.Forms.Padding(2, 2, 2, 1)
        Me.tFile.Size = New System.Drawing.Size(388, 22)
        Me.tFile.TabIndex = 0
        Me.tFile.Tag = Nothing
        Me.tFile.TextDetached = True
        Me.tFile.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2010Blue
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Template File :"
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
        Me.lsTab.Size = New System.Drawing.Size(180, 288)
        Me.lsTab.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Error List :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Tab List :"
        '
        'gData
        '
        Me.gData.AllowColMove = False
        Me.gData.AllowColSelect = False
        Me.gData.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gData.AllowUpdate = False
        Me.gData.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gData.CaptionHeight = 17
        Me.gData.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gData.Images.Add(CType(resources.GetObject("gData.Images"), System.Drawing.Image))
        Me.gData.Location = New System.Drawing.Point(213, 81)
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
        Me.gData.Size = New System.Drawing.Size(446, 309)
        Me.gData.TabIndex = 5
        Me.gData.Text = "C1TrueDBGrid1"
        '
        'cLimit
        '
        Me.cLimit.AutoSize = True
        Me.cLimit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cLimit.Location = New System.Drawing.Point(15, 378)
        Me.cLimit.Name = "cLimit"
        Me.cLimit.Size = New System.Drawing.Size(125, 17)
        Me.cLimit.TabIndex = 4
        Me.cLimit.Text = "Check Value Limit"
        Me.cLimit.UseVisualStyleBackColor = True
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
        Me.rProgress.Maximum = 320
        Me.rProgress.Name = "rProgress"
        Me.rProgress.Step = 1
        Me.rProgress.Visible = False
        Me.rProgress.Width = 324
        '
        'rProgressL2
        '
        Me.rProgressL2.Name = "rProgressL2"
        Me.rProgressL2.Visible = False
        '
        'dFile
        '
        Me.dFile.Filter = "MS Excel Files (*.xlsx)|*.XLSX"
        Me.dFile.Title = "Select Template File"
        '
        'fDataI2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(675, 425)
        Me.Controls.Add(Me.sbStatus)
        Me.Controls.Add(Me.cLimit)
        Me.Controls.Add(Me.gData)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lsTab)
        Me.Controls.Add(Me.bFile)
        Me.Controls.Add(Me.bImport)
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
        Me.Name = "fDataI2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Data"
        CType(Me.tFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents bFile As C1.Win.C1Input.C1Button
    Friend WithEvents bImport As C1.Win.C1Input.C1Button
    Friend WithEvents tFile As C1.Win.C1Input.C1TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sTV As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents lsTab As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sData As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents gData As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents cLimit As System.Windows.Forms.CheckBox
    Friend WithEvents sbStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lStatus As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgressL1 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgress As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents rProgressL2 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents dFile As System.Windows.Forms.OpenFileDialog
End Class
