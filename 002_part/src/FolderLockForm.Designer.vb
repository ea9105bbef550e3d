Partial Class FolderLockForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents LockButton As System.Windows.Forms.Button
    Friend WithEvents UnlockButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FolderLockForm))
        Me.LockButton = New System.Windows.Forms.Button()
        Me.UnlockButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnLock
        '
        Me.LockButton.BackColor = System.Drawing.SystemColors.Control
        Me.LockButton.Location = New System.Drawing.Point(32, 8)
        Me.LockButton.Name = "btnLock"
        Me.LockButton.Size = New System.Drawing.Size(112, 24)
        Me.LockButton.TabIndex = 0
        Me.LockButton.Text = "Lock"
        '
        'btnUnlock
        '
        Me.UnlockButton.BackColor = System.Drawing.SystemColors.Control
        Me.UnlockButton.Location = New System.Drawing.Point(32, 40)
        Me.UnlockButton.Name = "btnUnlock"
        Me.UnlockButton.Size = New System.Drawing.Size(112, 24)
        Me.UnlockButton.TabIndex = 0
        Me.UnlockButton.Text = "Unlock"
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
        Me.ClientSize = New System.Drawing.Size(176, 70)
        Me.Controls.Add(Me.LockButton)
        Me.Controls.Add(Me.UnlockButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File Cabinets"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
