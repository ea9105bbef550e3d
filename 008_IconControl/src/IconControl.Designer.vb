Partial Class IconControl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IconControl))
        Me.Enable = New System.Windows.Forms.Button
        Me.Disable = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Enable
        '
        Me.Enable.BackColor = System.Drawing.SystemColors.Control
        Me.Enable.Location = New System.Drawing.Point(16, 24)
        Me.Enable.Name = "Enable"
        Me.Enable.TabIndex = 0
        Me.Enable.Text = "Enable"
        '
        'Disable
        '
        Me.Disable.BackColor = System.Drawing.SystemColors.Control
        Me.Disable.Location = New System.Drawing.Point(104, 24)
        Me.Disable.Name = "Disable"
        Me.Disable.TabIndex = 1
        Me.Disable.Text = "Disable"
        '
        'IconControl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(192, 66)
        Me.Controls.Add(Me.Disable)
        Me.Controls.Add(Me.Enable)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "IconControl"
        Me.Text = "IconControl"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Enable As System.Windows.Forms.Button
    Friend WithEvents Disable As System.Windows.Forms.Button

End Class
