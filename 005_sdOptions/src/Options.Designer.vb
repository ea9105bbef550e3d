Partial Class Options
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
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents DocumentsBtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RunHistoryBtn As System.Windows.Forms.Button
    Friend WithEvents RecycleBinBtn As System.Windows.Forms.Button
    Friend WithEvents TemporaryFilesBtn As System.Windows.Forms.Button
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckProcessBtn As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents OverwriteNumberBtn As System.Windows.Forms.Button
    Friend WithEvents OverwriteNumberInformationBtn As System.Windows.Forms.Button
    Friend WithEvents OverwriteTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents TheFreeBtn As System.Windows.Forms.Button
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.DocumentsBtn = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.RunHistoryBtn = New System.Windows.Forms.Button
        Me.RecycleBinBtn = New System.Windows.Forms.Button
        Me.TemporaryFilesBtn = New System.Windows.Forms.Button
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckProcessBtn = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.OverwriteTrackBar = New System.Windows.Forms.TrackBar
        Me.OverwriteNumberBtn = New System.Windows.Forms.Button
        Me.OverwriteNumberInformationBtn = New System.Windows.Forms.Button
        Me.TheFreeBtn = New System.Windows.Forms.Button
        Me.CloseBtn = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        CType(Me.OverwriteTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(175, 30)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Recent Documents and Application History"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(8, 136)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(175, 24)
        Me.CheckBox4.TabIndex = 2
        Me.CheckBox4.Text = "Temporary Files"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(8, 72)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(175, 24)
        Me.CheckBox2.TabIndex = 3
        Me.CheckBox2.Text = "Run History"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(8, 104)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(175, 24)
        Me.CheckBox3.TabIndex = 6
        Me.CheckBox3.Text = "Contents of the Recycle Bin"
        '
        'DocumentsBtn
        '
        Me.DocumentsBtn.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DocumentsBtn.Location = New System.Drawing.Point(216, 43)
        Me.DocumentsBtn.Name = "DocumentsBtn"
        Me.DocumentsBtn.Size = New System.Drawing.Size(18, 18)
        Me.DocumentsBtn.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(178, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Information Buttons"
        '
        'RunHistoryBtn
        '
        Me.RunHistoryBtn.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.RunHistoryBtn.Location = New System.Drawing.Point(216, 75)
        Me.RunHistoryBtn.Name = "RunHistoryBtn"
        Me.RunHistoryBtn.Size = New System.Drawing.Size(18, 18)
        Me.RunHistoryBtn.TabIndex = 9
        '
        'RecycleBinBtn
        '
        Me.RecycleBinBtn.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.RecycleBinBtn.Location = New System.Drawing.Point(216, 107)
        Me.RecycleBinBtn.Name = "RecycleBinBtn"
        Me.RecycleBinBtn.Size = New System.Drawing.Size(18, 18)
        Me.RecycleBinBtn.TabIndex = 10
        '
        'TemporaryFilesBtn
        '
        Me.TemporaryFilesBtn.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TemporaryFilesBtn.Location = New System.Drawing.Point(216, 139)
        Me.TemporaryFilesBtn.Name = "TemporaryFilesBtn"
        Me.TemporaryFilesBtn.Size = New System.Drawing.Size(18, 18)
        Me.TemporaryFilesBtn.TabIndex = 11
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(8, 168)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(175, 30)
        Me.CheckBox5.TabIndex = 12
        Me.CheckBox5.Text = "Check the encryption and overwrite process."
        '
        'CheckProcessBtn
        '
        Me.CheckProcessBtn.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.CheckProcessBtn.Location = New System.Drawing.Point(216, 171)
        Me.CheckProcessBtn.Name = "CheckProcessBtn"
        Me.CheckProcessBtn.Size = New System.Drawing.Size(18, 18)
        Me.CheckProcessBtn.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.OverwriteTrackBar)
        Me.Panel1.Location = New System.Drawing.Point(66, 144)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(160, 72)
        Me.Panel1.TabIndex = 14
        Me.Panel1.Visible = False
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(128, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "10"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(16, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "1"
        '
        'OverwriteTrackBar
        '
        Me.OverwriteTrackBar.LargeChange = 2
        Me.OverwriteTrackBar.Location = New System.Drawing.Point(32, 16)
        Me.OverwriteTrackBar.Minimum = 1
        Me.OverwriteTrackBar.Name = "OverwriteTrackBar"
        Me.OverwriteTrackBar.Size = New System.Drawing.Size(88, 42)
        Me.OverwriteTrackBar.TabIndex = 1
        Me.OverwriteTrackBar.Value = 1
        '
        'OverwriteNumberBtn
        '
        Me.OverwriteNumberBtn.BackColor = System.Drawing.SystemColors.Control
        Me.OverwriteNumberBtn.Location = New System.Drawing.Point(8, 224)
        Me.OverwriteNumberBtn.Name = "OverwriteNumberBtn"
        Me.OverwriteNumberBtn.Size = New System.Drawing.Size(112, 24)
        Me.OverwriteNumberBtn.TabIndex = 15
        Me.OverwriteNumberBtn.Text = "Overwrite Number"
        '
        'OverwriteNumberInformationBtn
        '
        Me.OverwriteNumberInformationBtn.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.OverwriteNumberInformationBtn.Location = New System.Drawing.Point(216, 226)
        Me.OverwriteNumberInformationBtn.Name = "OverwriteNumberInformationBtn"
        Me.OverwriteNumberInformationBtn.Size = New System.Drawing.Size(18, 18)
        Me.OverwriteNumberInformationBtn.TabIndex = 16
        '
        'TheFreeBtn
        '
        Me.TheFreeBtn.BackColor = System.Drawing.SystemColors.Control
        Me.TheFreeBtn.Location = New System.Drawing.Point(8, 256)
        Me.TheFreeBtn.Name = "TheFreeBtn"
        Me.TheFreeBtn.Size = New System.Drawing.Size(112, 24)
        Me.TheFreeBtn.TabIndex = 17
        Me.TheFreeBtn.Text = "The Free Button"
        '
        'CloseBtn
        '
        Me.CloseBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CloseBtn.Location = New System.Drawing.Point(116, 304)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(60, 24)
        Me.CloseBtn.TabIndex = 18
        Me.CloseBtn.Text = "Close"
        '
        'Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(292, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.CloseBtn)
        Me.Controls.Add(Me.TheFreeBtn)
        Me.Controls.Add(Me.OverwriteNumberInformationBtn)
        Me.Controls.Add(Me.OverwriteNumberBtn)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CheckProcessBtn)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.TemporaryFilesBtn)
        Me.Controls.Add(Me.RecycleBinBtn)
        Me.Controls.Add(Me.RunHistoryBtn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DocumentsBtn)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(298, 358)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(298, 358)
        Me.Name = "Options"
        Me.Opacity = 0
        Me.ShowInTaskbar = False
        Me.Text = "Secure Deletions Options"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        CType(Me.OverwriteTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
