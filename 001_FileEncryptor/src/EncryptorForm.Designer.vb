Partial Class EncryptorForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents EncryptButton As System.Windows.Forms.Button
    Friend WithEvents btnDecrypt As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents clearbtn As System.Windows.Forms.Button
    Friend WithEvents PasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents SourceBox As System.Windows.Forms.TextBox
    Friend WithEvents DestinationBox As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EncryptorForm))
        Me.SourceBox = New System.Windows.Forms.TextBox
        Me.lblFile = New System.Windows.Forms.Label
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.EncryptButton = New System.Windows.Forms.Button
        Me.btnDecrypt = New System.Windows.Forms.Button
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.PasswordBox = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.clearbtn = New System.Windows.Forms.Button
        Me.DestinationBox = New System.Windows.Forms.TextBox
        Me.CloseBtn = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SourceBox
        '
        Me.SourceBox.Location = New System.Drawing.Point(88, 16)
        Me.SourceBox.Name = "txtSource"
        Me.SourceBox.Size = New System.Drawing.Size(320, 20)
        Me.SourceBox.TabIndex = 0
        Me.SourceBox.Text = ""
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(8, 16)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(64, 16)
        Me.lblFile.TabIndex = 1
        Me.lblFile.Text = "Source File"
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseButton.Location = New System.Drawing.Point(416, 16)
        Me.BrowseButton.Name = "btnBrowse"
        Me.BrowseButton.Size = New System.Drawing.Size(80, 23)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "Browse..."
        '
        'EncryptButton
        '
        Me.EncryptButton.BackColor = System.Drawing.SystemColors.Control
        Me.EncryptButton.Enabled = False
        Me.EncryptButton.Location = New System.Drawing.Point(88, 80)
        Me.EncryptButton.Name = "btnEncrypt"
        Me.EncryptButton.Size = New System.Drawing.Size(136, 23)
        Me.EncryptButton.TabIndex = 3
        Me.EncryptButton.Text = "Encrypt"
        '
        'btnDecrypt
        '
        Me.btnDecrypt.BackColor = System.Drawing.SystemColors.Control
        Me.btnDecrypt.Enabled = False
        Me.btnDecrypt.Location = New System.Drawing.Point(272, 80)
        Me.btnDecrypt.Name = "btnDecrypt"
        Me.btnDecrypt.Size = New System.Drawing.Size(136, 23)
        Me.btnDecrypt.TabIndex = 4
        Me.btnDecrypt.Text = "Decrypt"
        '
        'FileDialog
        '
        Me.FileDialog.InitialDirectory = "c:\"
        '
        'PasswordBox
        '
        Me.PasswordBox.Location = New System.Drawing.Point(88, 48)
        Me.PasswordBox.Name = "txtPassword"
        Me.PasswordBox.Size = New System.Drawing.Size(320, 20)
        Me.PasswordBox.TabIndex = 6
        Me.PasswordBox.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Password"
        '
        'clearbtn
        '
        Me.clearbtn.BackColor = System.Drawing.SystemColors.Control
        Me.clearbtn.Location = New System.Drawing.Point(448, 80)
        Me.clearbtn.Name = "clearbtn"
        Me.clearbtn.Size = New System.Drawing.Size(48, 23)
        Me.clearbtn.TabIndex = 10
        Me.clearbtn.Text = "Clear"
        '
        'DestinationBox
        '
        Me.DestinationBox.Location = New System.Drawing.Point(424, 48)
        Me.DestinationBox.Name = "txtDestination"
        Me.DestinationBox.Size = New System.Drawing.Size(72, 20)
        Me.DestinationBox.TabIndex = 11
        Me.DestinationBox.Text = ""
        Me.DestinationBox.Visible = False
        '
        'CloseBtn
        '
        Me.CloseBtn.BackColor = System.Drawing.SystemColors.Control
        Me.CloseBtn.Location = New System.Drawing.Point(448, 106)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(48, 23)
        Me.CloseBtn.TabIndex = 12
        Me.CloseBtn.Text = "Close"
        '
        'Encrptor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(192, Byte), CType(192, Byte), CType(255, Byte))
        Me.ClientSize = New System.Drawing.Size(504, 132)
        Me.ControlBox = False
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.DestinationBox)
        Me.Controls.Add(Me.clearbtn)
        Me.Controls.Add(Me.PasswordBox)
        Me.Controls.Add(Me.SourceBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDecrypt)
        Me.Controls.Add(Me.EncryptButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.lblFile)
        Me.Enabled = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Encrptor"
        Me.Opacity = 0
        Me.Text = "Encrypt/Decrypt File"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
