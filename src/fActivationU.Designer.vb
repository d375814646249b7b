<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fActivationU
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
        Me.components = New System.ComponentModel.Container
        Dim Updater1 As Upd.Comp.Updater = New Upd.Comp.Updater
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fActivationU))
        Me.sbStatus = New C1.Win.C1Ribbon.C1StatusBar
        Me.lStatus = New C1.Win.C1Ribbon.RibbonLabel
        Me.rProgressL1 = New C1.Win.C1Ribbon.RibbonLabel
        Me.rProgress = New C1.Win.C1Ribbon.RibbonProgressBar
        Me.rProgressL2 = New C1.Win.C1Ribbon.RibbonLabel
        Me.KeyU = New Upd.Comp.AutoUpdate(Me.components)
        Me.lUpdate = New System.Windows.Forms.Label
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.lVersion = New System.Windows.Forms.Label
        Me.lSize = New System.Windows.Forms.Label
        Me.bClose = New C1.Win.C1Input.C1Button
        Me.bDownload = New C1.Win.C1Input.C1Button
        Me.bDescription = New C1.Win.C1Input.C1Button
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KeyU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.lStatus.Text = "Downloading update..."
        Me.lStatus.Visible = False
        '
        'rProgressL1
        '
        Me.rProgressL1.Name = "rProgressL1"
        Me.rProgressL1.Visible = False
        '
        'rProgress
        '
        Me.rProgress.Maximum = 131
        Me.rProgress.Name = "rProgress"
        Me.rProgress.Step = 1
        Me.rProgress.Visible = False
        Me.rProgress.Width = 135
        '
        'rProgressL2
        '
        Me.rProgressL2.Name = "rProgressL2"
        Me.rProgressL2.Visible = False
        '
        'KeyU
        '
        Me.KeyU.Active = True
        Me.KeyU.AppPath = ""
        Me.KeyU.ForceToTerminate = True
        Me.KeyU.Interval = 0
        Me.KeyU.KeyID = CType(1832341440, UInteger)
        Me.KeyU.KeyIDEx1 = CType(407058176, UInteger)
        Me.KeyU.ProgramID = 0
        Me.KeyU.SilentMode = True
        Updater1.AutoCheckForUpdate = Upd.Comp.TAutoCheckForUpdate.acfudetect
        Updater1.CaptionPrefix = ""
        Updater1.Confirmation = Upd.Comp.TConfirmation.cfAll
        Updater1.Execution = Upd.Comp.TExecution.exeUpdaterallusers
        Updater1.ExecutionCommandLine = ""
        Updater1.ExecutionParameter = ""
        Updater1.Notification = Upd.Comp.TNotification.ntfModal
        Updater1.RetryInterval = 1
        Updater1.Style = Upd.Comp.TStyle.dtlwof
        Me.KeyU.Updater = Updater1
        Me.KeyU.UpdaterSetting = Upd.Comp.TUpdaterSetting.ustatuslocal
        Me.KeyU.UpdaterStartup = Upd.Comp.TUpdaterStartup.uesbyUpdater
        Me.KeyU.UpdateType = Upd.Comp.TUpdateType.GeneralUpdate
        Me.KeyU.UserID = 0
        '
        'lUpdate
        '
        Me.lUpdate.AutoSize = True
        Me.lUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lUpdate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lUpdate.Location = New System.Drawing.Point(25, 22)
        Me.lUpdate.Name = "lUpdate"
        Me.lUpdate.Size = New System.Drawing.Size(129, 13)
        Me.lUpdate.TabIndex = 19
        Me.lUpdate.Text = "Checking for update..."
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
        Me.RectangleShape1.Size = New System.Drawing.Size(266, 67)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(297, 144)
        Me.ShapeContainer1.TabIndex = 20
        Me.ShapeContainer1.TabStop = False
        '
        'lVersion
        '
        Me.lVersion.AutoSize = True
        Me.lVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lVersion.Location = New System.Drawing.Point(25, 40)
        Me.lVersion.Name = "lVersion"
        Me.lVersion.Size = New System.Drawing.Size(0, 13)
        Me.lVersion.TabIndex = 84
        '
        'lSize
        '
        Me.lSize.AutoSize = True
        Me.lSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.lSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lSize.Location = New System.Drawing.Point(25, 53)
        Me.lSize.Name = "lSize"
        Me.lSize.Size = New System.Drawing.Size(0, 13)
        Me.lSize.TabIndex = 85
        '
        'bClose
        '
        Me.bClose.Location = New System.Drawing.Point(197, 87)
        Me.bClose.Name = "bClose"
        Me.bClose.Size = New System.Drawing.Size(85, 24)
        Me.bClose.TabIndex = 87
        Me.bClose.Text = "Close"
        Me.bClose.UseVisualStyleBackColor = True
        Me.bClose.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bDownload
        '
        Me.bDownload.Enabled = False
        Me.bDownload.Location = New System.Drawing.Point(15, 87)
        Me.bDownload.Name = "bDownload"
        Me.bDownload.Size = New System.Drawing.Size(85, 24)
        Me.bDownload.TabIndex = 86
        Me.bDownload.Text = "Download"
        Me.bDownload.UseVisualStyleBackColor = True
        Me.bDownload.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'bDescription
        '
        Me.bDescription.Enabled = False
        Me.bDescription.Location = New System.Drawing.Point(106, 87)
        Me.bDescription.Name = "bDescription"
        Me.bDescription.Size = New System.Drawing.Size(85, 24)
        Me.bDescription.TabIndex = 88
        Me.bDescription.Text = "Description"
        Me.bDescription.UseVisualStyleBackColor = True
        Me.bDescription.VisualStyleBaseStyle = C1.Win.C1Input.VisualStyle.Office2007Blue
        '
        'fActivationU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(297, 144)
        Me.Controls.Add(Me.bDescription)
        Me.Controls.Add(Me.bClose)
        Me.Controls.Add(Me.bDownload)
        Me.Controls.Add(Me.lSize)
        Me.Controls.Add(Me.lVersion)
        Me.Controls.Add(Me.lUpdate)
        Me.Controls.Add(Me.sbStatus)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fActivationU"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Surface Water Manager Update"
        CType(Me.sbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KeyU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sbStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lStatus As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgressL1 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents rProgress As C1.Win.C1Ribbon.RibbonProgressBar
    Friend WithEvents rProgressL2 As C1.Win.C1Ribbon.RibbonLabel
    Friend WithEvents lUpdate As System.Windows.Forms.Label
    Friend WithEvents RectangleShape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents lVersion As System.Windows.Forms.Label
    Friend WithEvents lSize As System.Windows.Forms.Label
    Friend WithEvents bClose As C1.Win.C1Input.C1Button
    Friend WithEvents bDownload As C1.Win.C1Input.C1Button
    Friend WithEvents bDescription As C1.Win.C1Input.C1Button
    Friend WithEvents KeyU As Upd.Comp.AutoUpdate
End Class
