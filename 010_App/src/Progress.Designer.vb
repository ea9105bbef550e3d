Option Strict Off
Option Explicit On 
Partial Class Progress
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
	Friend WithEvents FolderProgress As System.Windows.Forms.ProgressBar
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.FolderProgress = New System.Windows.Forms.ProgressBar
		Me.SuspendLayout()
		'
		'FolderProgress
		'
		Me.FolderProgress.AccessibleRole = System.Windows.Forms.AccessibleRole.None
		Me.FolderProgress.Cursor = System.Windows.Forms.Cursors.Default
		Me.FolderProgress.Location = New System.Drawing.Point(5, 6)
		Me.FolderProgress.Name = "FolderProgress"
		Me.FolderProgress.Size = New System.Drawing.Size(212, 24)
		Me.FolderProgress.TabIndex = 0
		'
		'Progress
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Blue
		Me.ClientSize = New System.Drawing.Size(222, 36)
		Me.ControlBox = False
		Me.Controls.Add(Me.FolderProgress)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(222, 36)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(222, 36)
		Me.Name = "Progress"
		Me.ShowInTaskbar = False
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
