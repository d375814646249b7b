<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fActivationA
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tKey = New C1.Win.C1Input.C1TextBox()
        Me.bActivateN = New C1.Win.C1Input.C1Button()
        Me.tCode = New C1.Win.C1Input.C1TextBox()
        Me.bActivateF = New C1.Win.C1Input.C1Button()
        Me.sbStatus = New C1.Win.C1Ribbon.C1StatusBar()
        Me.lStatus = New C1.Win.C1Ribbon.RibbonLabel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(25, 20)
        Me.Label1.Text = "Online Activation"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 44)
        Me.Label2.Text = "Activation Key :"
        '
        'tKey
        '
        Me.tKey.Location = New System.Drawing.Point(125, 40)
        Me.tKey.Name = "tKey"
        Me.tKey.Size = New System.Drawing.Size(232, 22)
        Me.tKey.TabIndex = 0
        '
        'bActivateN
        '
        Me.bActivateN.Location = New System.Drawing.Point(362, 39)
        Me.bActivateN.Name = "bActivateN"
        Me.bActivateN.Size = New System.Drawing.Size(100, 24)
        Me.bActivateN.TabIndex = 1
        Me.bActivateN.Text = "Activate"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(25, 90)
        Me.Label3.Text = "Offline Activation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 114)
        Me.Label4.Text = "Activation Code :"
        '
        'tCode
        '
        Me.tCode.Location = New System.Drawing.Point(125, 110)
        Me.tCode.Name = "tCode"
        Me.tCode.Size = New System.Drawing.Size(232, 22)
        Me.tCode.TabIndex = 2
        '
        'bActivateF
        '
        Me.bActivateF.Location = New System.Drawing.Point(362, 109)
        Me.bActivateF.Name = "bActivateF"
        Me.bActivateF.Size = New System.Drawing.Size(100, 24)
        Me.bActivateF.TabIndex = 3
        Me.bActivateF.Text = "Activate"
        '
        'sbStatus
        '
        Me.sbStatus.LeftPaneItems.Add(Me.lStatus)
        Me.sbStatus.Name = "sbStatus"
        '
        'lStatus
        '
        Me.lStatus.Name = "lStatus"
        '
        'fActivationA
        '
        Me.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(491, 180)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tKey)
        Me.Controls.Add(Me.bActivateN)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tCode)
        Me.Controls.Add(Me.bActivateF)
        Me.Controls.Add(Me.sbStatus)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(70, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fActivationA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tKey As C1.Win.C1Input.C1TextBox
    Friend WithEvents bActivateN As C1.Win.C1Input.C1Button
    Friend WithEvents tCode As C1.Win.C1Input.C1TextBox
    Friend WithEvents bActivateF As C1.Win.C1Input.C1Button
    Friend WithEvents sbStatus As C1.Win.C1Ribbon.C1StatusBar
    Friend WithEvents lStatus As C1.Win.C1Ribbon.RibbonLabel
End Class
