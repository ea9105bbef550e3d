' A small form with two buttons that write a string flag named icnc under HKCU
' Software\Titlebar\Tray Folder\Settings, and a load handler that quits when another process with
' the same name is running.
Imports Microsoft.Win32

Public Class IconControl
	Inherits System.Windows.Forms.Form

	Public Sub New()
		InitializeComponent()
	End Sub

	<STAThread()> _
	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New IconControl)
	End Sub

	Private Sub IconControl_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' GetProcessesByName also returns this process, so an upper bound above zero means at
		' least two matches. End then stops the whole program, not only the form.
		If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName), 1) > 0 Then
			MsgBox("This program is already running !", MsgBoxStyle.Critical, "Fallout[Icon Control]")
			End
		End If
	End Sub

    Private Sub Enable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Enable.Click
        Dim regKey As RegistryKey
        Dim subKey As RegistryKey
        ' CreateSubKey opens the key for writing, and creates it when it is missing.
        regKey = Registry.CurrentUser.CreateSubKey("Software\Titlebar\Tray Folder")
        ' Both buttons open this same Settings key, so each click overwrites the value the other
        ' stored.
        subKey = regKey.CreateSubKey("Settings")
        subKey.SetValue("icnc", "0")
    End Sub

    Private Sub Disable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Disable.Click
        Dim regKey As RegistryKey
        Dim subKey As RegistryKey
        regKey = Registry.CurrentUser.CreateSubKey("Software\Titlebar\Tray Folder")
        subKey = regKey.CreateSubKey("Settings")
        ' Writes the string "1" where Enable writes "0".
        subKey.SetValue("icnc", "1")
    End Sub
End Class
