Option Strict Off
Option Explicit On 
Partial Class MessageForm
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OkButton = New System.Windows.Forms.Button
        Me.MessageTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(288, 88)
        Me.OkButton.Name = "OKbtn"
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "OK"
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Location = New System.Drawing.Point(1, 0)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "TextBox1"
        Me.MessageTextBox.Size = New System.Drawing.Size(400, 80)
        Me.MessageTextBox.TabIndex = 1
        Me.MessageTextBox.Text = "Add text here."
        '
        'MessageForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(402, 123)
        Me.Controls.Add(Me.MessageTextBox)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(408, 145)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(408, 145)
        Me.Name = "Message1"
        Me.ShowInTaskbar = False
        Me.Text = "Tray Folder"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
