Imports System.IO
Imports Microsoft.Win32

''' <summary>010's App, the uninstaller. Its App.exe shares its name with 002's, which the tests load, so it runs in processes of its own.</summary>
Public Class UninstallerTests
    ''' <summary>
    ''' Seeds shortcuts and shredded folders under a profile path built as C:\Users plus the user
    ''' name, so the tests assume the profile sits there.
    ''' </summary>
    Private Shared ReadOnly Profile As String = "C:\Users\" & Environment.UserName

    <Fact>
    Public Sub OkRemovesWhatTheInstallerMadeShredsSecureDeletionsAndKeepsTheUserFolder()
        NewWorkFolder()
        Install()
        ' The verb is created under three shell class keys; the assertions at the end expect the
        ' uninstaller to delete the Secure Deletions subkey from each one.
        For Each owner As String In {"AllFilesystemObjects", "*", "Folder"}
            Registry.ClassesRoot.CreateSubKey(owner & "\shell\Secure Deletions\command").Close()
        Next
        ' Only the mTrayFolder value should go. The Run key itself must survive, because the later
        ' check calls GetValue on OpenSubKey's result and would throw on a null key.
        Using run As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            run.SetValue("mTrayFolder", "tray.exe")
        End Using
        For Each folder As String In {"\Tools\Shortcuts", "\Tools\Shredder", "\Tools\File Encryption"}
            Directory.CreateDirectory(UserFolder & folder)
        Next
        ' The shortcut files are empty because only their existence matters to the uninstaller.
        For Each shortcut As String In {UserFolder & "\Tools\Options.lnk", UserFolder & "\Tools\File Cabinets.lnk", Profile & "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk"}
            File.WriteAllText(shortcut, "")
        Next
        ' This nested secret file is what the test name calls a secure deletion to shred.
        Directory.CreateDirectory(Path.Combine(Profile & "\Secure Deletions", "old"))
        File.WriteAllText(Path.Combine(Profile & "\Secure Deletions", "old", "secret.txt"), "secret")
        ' CreateDirectory leaves an existing folder as it is, so mine.txt lands inside the folder
        ' the loop above may already have made.
        Directory.CreateDirectory(UserFolder)
        File.WriteAllText(Path.Combine(UserFolder, "mine.txt"), "mine")

        Dim uninstaller As Child = Run(Built("010_App/src", "App.exe"))

        Assert.Equal(0, uninstaller.ExitCode)
        Assert.Contains("Tray Folder", uninstaller.Titles)
        For Each owner As String In {"AllFilesystemObjects", "*", "Folder"}
            Assert.Null(Registry.ClassesRoot.OpenSubKey(owner & "\shell\Secure Deletions"))
        Next
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Garlarix"))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("mTrayFolder"))
        ' This passes only if UserFolder is a bare name relative to the working folder and every
        ' other entry there is gone.
        Assert.Equal({UserFolder}, Directory.GetFileSystemEntries(".").Select(Function(entry) Path.GetFileName(entry)))
        Assert.Equal("mine", File.ReadAllText(Path.Combine(UserFolder, "mine.txt")))
    End Sub

    <Fact>
    Public Sub OkKeepsABriefcaseFileThatCannotTakeItsNameAndASharedFolderOfOverTwoGigabytes()
        NewWorkFolder()
        Install()
        Directory.CreateDirectory(UserFolder)
        File.WriteAllText(Profile & "\AppData\Latched", "briefcase")
        ' A file already holds the briefcase's target name. The test expects it unchanged, and
        ' expects the Latched content to arrive as Latched.zip instead.
        File.WriteAllText(UserFolder & "\tfBriefcase Contents.zip", "earlier")
        Dim vendor As String = "C:\Program Files\Common Files\Garlarix"
        Directory.CreateDirectory(vendor)
        Using data As New FileStream(Path.Combine(vendor, "data"), FileMode.Create)
            ' The L keeps the product Long: 3 × 1024³ = 3,221,225,472 bytes, which is above the
            ' two-gigabyte limit in the test name and too large for an Integer.
            data.SetLength(3L * 1024 * 1024 * 1024)
        End Using

        Assert.Equal(0, Run(Built("010_App/src", "App.exe")).ExitCode)

        Assert.Equal("earlier", File.ReadAllText(UserFolder & "\tfBriefcase Contents.zip"))
        Assert.Equal("briefcase", File.ReadAllText(UserFolder & "\Latched.zip"))
        Assert.True(File.Exists(Path.Combine(vendor, "data")))
    End Sub

    <Fact>
    Public Sub ShredFolderLeavesNothingBehindAndGetDirectorySizeCountsSubfolders()
        NewWorkFolder()
        ' The test method is passed by name, so ShredAndMeasure runs in a process of its own while
        ' it loads 010's App.exe.
        RunAlone("UninstallerTests.ShredAndMeasure")
    End Sub

    Public Shared Sub ShredAndMeasure()
        Dim app As Reflection.Assembly = Reflection.Assembly.LoadFrom(Built("010_App/src", "App.exe"))
        Directory.CreateDirectory("victim/sub/deeper")
        File.WriteAllText("victim/a.txt", New String("a"c, 10))
        File.WriteAllText("victim/sub/b.txt", New String("b"c, 30))
        File.WriteAllText("victim/sub/deeper/c.txt", New String("c"c, 5))
        ' These calls are late-bound on Object, so member names are only checked at run time.
        Dim uninstaller As Object = app.CreateInstance("App.MainForm")
        ' With subfolders counted the total is 10 + 30 + 5 = 45 bytes; without them only a.txt's
        ' 10 bytes count, and a missing folder gives 0 instead of throwing.
        Assert.Equal(45L, uninstaller.GetDirectorySize(Path.GetFullPath("victim"), True))
        Assert.Equal(10L, uninstaller.GetDirectorySize(Path.GetFullPath("victim"), False))
        Assert.Equal(0L, uninstaller.GetDirectorySize(Path.GetFullPath("missing"), True))

        Dim shredder As Object = app.CreateInstance("App.FolderShredder")
        shredder.ShredFolder(Path.GetFullPath("victim"), 1)
        ' The folder must be empty afterwards, so the victim folder itself is removed along with
        ' its contents.
        Assert.Empty(Directory.GetFileSystemEntries("."))
        Using answers As New Dialogs()
            ' The failure message repeats the path exactly as it was given, and Seen should hold
            ' exactly that one text.
            shredder.ShredFile("missing", 1, True)
            Assert.Equal({"Failed to shred file: missing"}, answers.Seen)
        End Using
    End Sub
End Class
