Imports Microsoft.Win32
Namespace A0
Partial Public Class IconControl
    Inherits System.Windows.Forms.Form

    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New IconControl)
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub IconControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Key As RegistryKey
        ' CreateSubKey opens the key for writing, and creates it when it is missing.
        Key = Registry.CurrentUser.CreateSubKey("Software\Titlebar\Tray Folder\Settings")
        ' A missing icnc returns the default False, which compares equal to 0, so the first run
        ' writes 1.
        Dim Value As Object = Key.GetValue("icnc", False)
        If Value = 0 Then
            Key.SetValue("icnc", "1")
        End If
        ' Value still holds the earlier reading, so this never undoes the write above.
        If Value = 1 Then
            Key.SetValue("icnc", "0")
        End If
        Windows.Forms.Application.Exit()
    End Sub

End Class
End Namespace
