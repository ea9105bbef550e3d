' Stand-in for the suite's installer: writes the settings that the programs read and lays out the
' main program's stand-in where the Launcher starts it. Run once from the working folder.
Imports System.IO
Imports Microsoft.Win32

Module Installer
    Private Const MainProgram As String = "C:\Program Files\MyTrayFolder2\Tray Folder.exe"

    Sub Main()
        Dim settings As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Titlebar\Tray Folder\Settings")
        settings.SetValue("ins", 1)
        settings.SetValue("sdto", "1")
        Registry.CurrentUser.CreateSubKey("Software\Garlarix\Tray Folder\Settings")

        ' Shell looks for the path as one flat name in the working folder, then runs it with / for \.
        Dim standIn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tray Folder.exe")
        Dim nested As String = MainProgram.Replace("\"c, "/"c)
        Directory.CreateDirectory(Path.GetDirectoryName(nested))
        File.Copy(standIn, MainProgram, True)
        File.Copy(standIn, nested, True)
    End Sub
End Module
