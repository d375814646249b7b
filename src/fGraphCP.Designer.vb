<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fGraphCP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fGraphCP))
        Me.sForm = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.bRefresh = New C1.Win.C1Input.C1Button()
        Me.bSave = New C1.Win.C1Input.C1Button()
        Me.bClose = New C1.Win.C1Input.C1Button()
        Me.dColor = New System.Windows.Forms.ColorDialog()
        Me.tData = New C1.Win.C1Command.C1DockingTab()
        Me.tStation = New C1.Win.C1Command.C1DockingTabPage()
        Me.tParameter = New C1.Win.C1Command.C1DockingTabPage()
        Me.tMiscellaneous = New C1.Win.C1Command.C1DockingTabPage()
        Me.pMiscellaneous = New System.Windows.Forms.Panel()
        Me.gDataM = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sDataM = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.pStation = New System.Windows.Forms.Panel()
        Me.gDataS = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.gDataSP = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ShapeContainer4 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sDataS = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sDataSP = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.pParameter = New System.Windows.Forms.Panel()
        Me.gDataP = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.gDataPC = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.sDataPC = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.sDataP = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        CType(Me.tData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tData.SuspendLayout()
        Me.tStation.SuspendLayout()
        Me.tParameter.SuspendLayout()
        Me.tMiscellaneous.SuspendLayout()
        Me.pMiscellaneous.SuspendLayout()
        CType(Me.gDataM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pStation.SuspendLayout()
        CType(Me.gDataS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataSP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pParameter.SuspendLayout()
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gDataPC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sForm
        '
        Me.sForm.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sForm.Enabled = False
        Me.sForm.Location = New System.Drawing.Point(0, -1)
        Me.sForm.Name = "sForm"
        Me.sForm.Size = New System.Drawing.Size(590, 556)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sForm})
        Me.ShapeContainer1.Size = New System.Drawing.Size(591, 555)
        Me.ShapeContainer1.TabIndex = 0
        Me.ShapeContainer1.TabStop = False
        '
        'bRefresh
        '
        Me.bRefresh.Location = New System.Drawing.Point(121, 525)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(100, 25)
        Me.bRefresh.TabIndex = 2
        Me.bRefresh.Text = "Refresh"
        Me.bRefresh.UseVisualStyleBackColor = True
        Me.bRefresh.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bSave
        '
        Me.bSave.Location = New System.Drawing.Point(15, 525)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(100, 25)
        Me.bSave.TabIndex = 1
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        Me.bSave.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(476, 525)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(100, 25)
        Me.bClose.TabIndex = 3
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'dColor
        '
        Me.dColor.FullOpen = True
        '
        'tData
        '
        Me.tData.Controls.Add(Me.tStation)
        Me.tData.Controls.Add(Me.tParameter)
        Me.tData.Controls.Add(Me.tMiscellaneous)
        Me.tData.HotTrack = True
        Me.tData.Location = New System.Drawing.Point(15, 10)
        Me.tData.Name = "tData"
        Me.tData.SelectedIndex = 2
        Me.tData.Size = New System.Drawing.Size(561, 506)
        Me.tData.TabIndex = 0
        Me.tData.TabsCanFocus = False
        Me.tData.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FillToRight
        Me.tData.TabsSpacing = 3
        Me.tData.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2010
        Me.tData.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.tData.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2010Blue
        '
        'tStation
        '
        Me.tStation.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tStation.Controls.Add(Me.pStation)
        Me.tStation.Location = New System.Drawing.Point(1, 25)
        Me.tStation.Name = "tStation"
        Me.tStation.Size = New System.Drawing.Size(559, 480)
        Me.tStation.TabIndex = 0
        Me.tStation.Text = "Station"
        '
        'tParameter
        '
        Me.tParameter.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tParameter.Controls.Add(Me.pParameter)
        Me.tParameter.Location = New System.Drawing.Point(1, 25)
        Me.tParameter.Name = "tParameter"
        Me.tParameter.Size = New System.Drawing.Size(559, 480)
        Me.tParameter.TabIndex = 1
        Me.tParameter.Text = "Parameter"
        '
        'tMiscellaneous
        '
        Me.tMiscellaneous.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.tMiscellaneous.Controls.Add(Me.pMiscellaneous)
        Me.tMiscellaneous.Location = New System.Drawing.Point(1, 25)
        Me.tMiscellaneous.Name = "tMiscellaneous"
        Me.tMiscellaneous.Size = New System.Drawing.Size(559, 480)
        Me.tMiscellaneous.TabIndex = 2
        Me.tMiscellaneous.Text = "Miscellaneous"
        '
        'pMiscellaneous
        '
        Me.pMiscellaneous.Controls.Add(Me.gDataM)
        Me.pMiscellaneous.Controls.Add(Me.ShapeContainer3)
        Me.pMiscellaneous.Location = New System.Drawing.Point(146, 10)
        Me.pMiscellaneous.Name = "pMiscellaneous"
        Me.pMiscellaneous.Size = New System.Drawing.Size(266, 460)
        Me.pMiscellaneous.TabIndex = 11
        '
        'gDataM
        '
        Me.gDataM.AllowColMove = False
        Me.gDataM.AllowColSelect = False
        Me.gDataM.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataM.AllowSort = False
        Me.gDataM.AllowUpdate = False
        Me.gDataM.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataM.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataM.CaptionHeight = 17
        Me.gDataM.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataM.Images.Add(CType(resources.GetObject("gDataM.Images"), System.Drawing.Image))
        Me.gDataM.Location = New System.Drawing.Point(1, 1)
        Me.gDataM.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataM.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.gDataM.Name = "gDataM"
        Me.gDataM.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataM.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataM.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataM.PrintInfo.PageSettings = CType(resources.GetObject("gDataM.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataM.PropBag = resources.GetString("gDataM.PropBag")
        Me.gDataM.RecordSelectorWidth = 20
        Me.gDataM.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataM.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gDataM.RowHeight = 17
        Me.gDataM.Size = New System.Drawing.Size(264, 458)
        Me.gDataM.TabIndex = 9
        Me.gDataM.Text = "C1TrueDBGrid1"
        Me.gDataM.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sDataM})
        Me.ShapeContainer3.Size = New System.Drawing.Size(266, 460)
        Me.ShapeContainer3.TabIndex = 0
        Me.ShapeContainer3.TabStop = False
        '
        'sDataM
        '
        Me.sDataM.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataM.Enabled = False
        Me.sDataM.Location = New System.Drawing.Point(0, 0)
        Me.sDataM.Name = "sDataM"
        Me.sDataM.Size = New System.Drawing.Size(265, 459)
        '
        'pStation
        '
        Me.pStation.Controls.Add(Me.gDataS)
        Me.pStation.Controls.Add(Me.gDataSP)
        Me.pStation.Controls.Add(Me.ShapeContainer4)
        Me.pStation.Location = New System.Drawing.Point(15, 10)
        Me.pStation.Name = "pStation"
        Me.pStation.Size = New System.Drawing.Size(529, 460)
        Me.pStation.TabIndex = 6
        '
        'gDataS
        '
        Me.gDataS.AllowColMove = False
        Me.gDataS.AllowColSelect = False
        Me.gDataS.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataS.AllowUpdate = False
        Me.gDataS.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataS.CaptionHeight = 17
        Me.gDataS.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataS.Images.Add(CType(resources.GetObject("gDataS.Images"), System.Drawing.Image))
        Me.gDataS.Location = New System.Drawing.Point(264, 1)
        Me.gDataS.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataS.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.gDataS.Name = "gDataS"
        Me.gDataS.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataS.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataS.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataS.PrintInfo.PageSettings = CType(resources.GetObject("gDataS.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataS.PropBag = resources.GetString("gDataS.PropBag")
        Me.gDataS.RecordSelectorWidth = 20
        Me.gDataS.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataS.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gDataS.RowHeight = 17
        Me.gDataS.Size = New System.Drawing.Size(264, 458)
        Me.gDataS.TabIndex = 6
        Me.gDataS.Text = "C1TrueDBGrid1"
        Me.gDataS.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'gDataSP
        '
        Me.gDataSP.AllowColMove = False
        Me.gDataSP.AllowColSelect = False
        Me.gDataSP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataSP.AllowUpdate = False
        Me.gDataSP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataSP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataSP.CaptionHeight = 17
        Me.gDataSP.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataSP.Images.Add(CType(resources.GetObject("gDataSP.Images"), System.Drawing.Image))
        Me.gDataSP.Location = New System.Drawing.Point(1, 1)
        Me.gDataSP.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataSP.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.gDataSP.Name = "gDataSP"
        Me.gDataSP.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataSP.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataSP.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataSP.PrintInfo.PageSettings = CType(resources.GetObject("gDataSP.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataSP.PropBag = resources.GetString("gDataSP.PropBag")
        Me.gDataSP.RecordSelectorWidth = 20
        Me.gDataSP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataSP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gDataSP.RowHeight = 17
        Me.gDataSP.Size = New System.Drawing.Size(248, 458)
        Me.gDataSP.TabIndex = 5
        Me.gDataSP.Text = "C1TrueDBGrid1"
        Me.gDataSP.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'ShapeContainer4
        '
        Me.ShapeContainer4.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer4.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer4.Name = "ShapeContainer4"
        Me.ShapeContainer4.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sDataS, Me.sDataSP})
        Me.ShapeContainer4.Size = New System.Drawing.Size(529, 460)
        Me.ShapeContainer4.TabIndex = 0
        Me.ShapeContainer4.TabStop = False
        '
        'sDataS
        '
        Me.sDataS.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataS.Enabled = False
        Me.sDataS.Location = New System.Drawing.Point(263, 0)
        Me.sDataS.Name = "sDataS"
        Me.sDataS.Size = New System.Drawing.Size(265, 459)
        '
        'sDataSP
        '
        Me.sDataSP.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataSP.Enabled = False
        Me.sDataSP.Location = New System.Drawing.Point(0, 0)
        Me.sDataSP.Name = "sDataSP"
        Me.sDataSP.Size = New System.Drawing.Size(249, 459)
        '
        'pParameter
        '
        Me.pParameter.Controls.Add(Me.gDataP)
        Me.pParameter.Controls.Add(Me.gDataPC)
        Me.pParameter.Controls.Add(Me.ShapeContainer2)
        Me.pParameter.Location = New System.Drawing.Point(15, 10)
        Me.pParameter.Name = "pParameter"
        Me.pParameter.Size = New System.Drawing.Size(529, 460)
        Me.pParameter.TabIndex = 12
        '
        'gDataP
        '
        Me.gDataP.AllowColMove = False
        Me.gDataP.AllowColSelect = False
        Me.gDataP.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataP.AllowUpdate = False
        Me.gDataP.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataP.CaptionHeight = 17
        Me.gDataP.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataP.Images.Add(CType(resources.GetObject("gDataP.Images"), System.Drawing.Image))
        Me.gDataP.Location = New System.Drawing.Point(264, 1)
        Me.gDataP.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataP.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.gDataP.Name = "gDataP"
        Me.gDataP.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataP.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataP.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataP.PrintInfo.PageSettings = CType(resources.GetObject("gDataP.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataP.PropBag = resources.GetString("gDataP.PropBag")
        Me.gDataP.RecordSelectorWidth = 20
        Me.gDataP.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataP.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gDataP.RowHeight = 17
        Me.gDataP.Size = New System.Drawing.Size(264, 458)
        Me.gDataP.TabIndex = 8
        Me.gDataP.Text = "C1TrueDBGrid1"
        Me.gDataP.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'gDataPC
        '
        Me.gDataPC.AllowColMove = False
        Me.gDataPC.AllowColSelect = False
        Me.gDataPC.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.gDataPC.AllowUpdate = False
        Me.gDataPC.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.gDataPC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.gDataPC.CaptionHeight = 17
        Me.gDataPC.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.gDataPC.Images.Add(CType(resources.GetObject("gDataPC.Images"), System.Drawing.Image))
        Me.gDataPC.Location = New System.Drawing.Point(1, 1)
        Me.gDataPC.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightCell
        Me.gDataPC.MultiSelect = C1.Win.C1TrueDBGrid.MultiSelectEnum.None
        Me.gDataPC.Name = "gDataPC"
        Me.gDataPC.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.gDataPC.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.gDataPC.PreviewInfo.ZoomFactor = 75.0R
        Me.gDataPC.PrintInfo.PageSettings = CType(resources.GetObject("gDataPC.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.gDataPC.PropBag = resources.GetString("gDataPC.PropBag")
        Me.gDataPC.RecordSelectorWidth = 20
        Me.gDataPC.RowDivider.Color = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.gDataPC.RowDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.[Single]
        Me.gDataPC.RowHeight = 17
        Me.gDataPC.Size = New System.Drawing.Size(248, 458)
        Me.gDataPC.TabIndex = 7
        Me.gDataPC.Text = "C1TrueDBGrid1"
        Me.gDataPC.VisualStyle = C1.Win.C1TrueDBGrid.VisualStyle.Office2007Blue
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.sDataPC, Me.sDataP})
        Me.ShapeContainer2.Size = New System.Drawing.Size(529, 460)
        Me.ShapeContainer2.TabIndex = 0
        Me.ShapeContainer2.TabStop = False
        '
        'sDataPC
        '
        Me.sDataPC.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataPC.Enabled = False
        Me.sDataPC.Location = New System.Drawing.Point(0, 0)
        Me.sDataPC.Name = "sDataPC"
        Me.sDataPC.Size = New System.Drawing.Size(249, 459)
        '
        'sDataP
        '
        Me.sDataP.BorderColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.sDataP.Enabled = False
        Me.sDataP.Location = New System.Drawing.Point(263, 0)
        Me.sDataP.Name = "sDataP"
        Me.sDataP.Size = New System.Drawing.Size(265, 459)
        '
        'fGraphCP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(591, 555)
        Me.Controls.Add(Me.tData)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bRefresh)
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "fGraphCP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Color Profile"
        CType(Me.tData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tData.ResumeLayout(False)
        Me.tStation.ResumeLayout(False)
        Me.tParameter.ResumeLayout(False)
        Me.tMiscellaneous.ResumeLayout(False)
        Me.pMiscellaneous.ResumeLayout(False)
        CType(Me.gDataM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pStation.ResumeLayout(False)
        CType(Me.gDataS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataSP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pParameter.ResumeLayout(False)
        CType(Me.gDataP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gDataPC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sForm As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents bRefresh As C1.Win.C1Input.C1Button
    Friend WithEvents bSave As C1.Win.C1Input.C1Button
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents dColor As System.Windows.Forms.ColorDialog
    Friend WithEvents tData As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tStation As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tParameter As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tMiscellaneous As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents pMiscellaneous As System.Windows.Forms.Panel
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sDataM As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents gDataM As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents pStation As System.Windows.Forms.Panel
    Friend WithEvents gDataS As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents gDataSP As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ShapeContainer4 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sDataS As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sDataSP As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents pParameter As System.Windows.Forms.Panel
    Friend WithEvents gDataP As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents gDataPC As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents sDataPC As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents sDataP As Microsoft.VisualBasic.PowerPacks.RectangleShape
End Class
