Imports System.IO

''' <summary>The programs that do their job as they start, each run as built, with the stand-ins of stubs/.</summary>
Public Class ProgramStartTests

    <Fact>
    Public Sub LauncherStartsTheMainProgramAndExits()
        NewWorkFolder()
        ' The Installer places the main program where the Launcher starts it and writes the
        ' settings that the programs read.
        Run(Built("stubs/Installer", "Installer.exe"))
        Dim launcher As Child = Run(Built("003_Aspose/src", "Launcher.exe"))
        ' The whole trimmed output must be exactly this line.
        Assert.Equal("Tray Folder started", launcher.Output.Trim())
        Assert.Equal(0, launcher.ExitCode)
    End Sub

    <Fact>
    Public Sub BriefcaseShowsItsFolderInExplorerOnlyWhenItExists()
        NewWorkFolder()
        ' With no Briefcase folder, Explorer is never run, so the output stays empty.
        Dim briefcase As Child = Run(Built("004_Aspose/src", "Briefcase.exe"))
        Assert.Equal("", briefcase.Output)
        Assert.Equal(0, briefcase.ExitCode)
        Dim folder As String = UserFolder & "\Tools\Briefcase.{85BBD920-42A0-1069-A2E4-08002B30309D}"
        Directory.CreateDirectory(folder)
        ' A file in the folder makes the Explorer on PATH print its listing after the folder path.
        File.WriteAllText(Path.Combine(folder, "plan.txt"), "")
        briefcase = Run(Built("004_Aspose/src", "Briefcase.exe"))
        Assert.Equal("Explorer: " & folder & vbLf & "plan.txt" & vbLf, briefcase.Output)
        Assert.Equal(0, briefcase.ExitCode)
    End Sub

    <Fact>
    Public Sub EachStartOfA0FlipsIcnc()
        NewWorkFolder()
        ' The first start makes the settings key when it is missing.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(SettingsKey, False)
        ' Starting with no key, the first start stores "1". Each start after that flips the value
        ' between "1" and "0".
        For Each expected As String In {"1", "0", "1"}
            Assert.Equal(0, Run(Built("006_A0/src", "App.exe")).ExitCode)
            Assert.Equal(expected, Setting("icnc"))
        Next
    End Sub

    <Fact>
    Public Sub RecyclerSecuresTheRecycleFolderAndTheNextStartUnsecuresIt()
        NewWorkFolder()
        Install()
        Dim recycle As String = UserFolder & "\Tools\Recycle"
        ' The first start renames Recycle to its suffixed name. Of the two window names checked,
        ' only Mode is shown.
        Dim recycler As Child = Run(Built("007_Recycler/src", "Recycler.exe"))
        Assert.True(Directory.Exists(recycle & ".{645FF040-5081-101B-9F08-00AA002F954E}"))
        Assert.False(Directory.Exists(recycle))
        Assert.Equal({"Mode"}, recycler.Titles.Intersect({"Mode", "Recycler Security..."}))
        ' The second start reverses the rename.
        recycler = Run(Built("007_Recycler/src", "Recycler.exe"))
        Assert.True(Directory.Exists(recycle))
        Assert.False(Directory.Exists(recycle & ".{645FF040-5081-101B-9F08-00AA002F954E}"))
        Assert.Contains("Mode", recycler.Titles)
    End Sub

    <Fact>
    Public Sub RecyclerSetsTheAttributesThatVsfcChooses()
        ' Missing or 0: normal; 1: read-only among others; any other value: a system folder.
        For Each vsfc In {New With {.Value = "0", .Mode = "drwx"}, New With {.Value = "1", .Mode = "dr-x"}, New With {.Value = "2", .Mode = "drwx"}}
            ' A fresh working folder for each value, so each run starts with Recycle unsecured.
            NewWorkFolder()
            Install("vsfc", vsfc.Value)
            Dim recycler As Child = Run(Built("007_Recycler/src", "Recycler.exe"))
            ' stat -c %A prints the permission string, such as drwxr-xr-x. The quotes keep the
            ' backslashed name as one argument.
            Dim stat As Process = Process.Start(New ProcessStartInfo("stat", "-c %A """ & UserFolder & "\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' StartsWith because stat's output goes on past these four characters and ends with a
            ' newline. "dr-x" means the owner lost write permission.
            Assert.StartsWith(vsfc.Mode, stat.StandardOutput.ReadToEnd())
            Assert.DoesNotContain("Recycler Security...", recycler.Titles)
        Next
    End Sub

    <Fact>
    Public Sub StartModuleCopiesAFileOrAFolderIntoTheUserFolder()
        NewWorkFolder()
        Install()
        Directory.CreateDirectory("outside/album/2024")
        File.WriteAllText("outside/album/2024/beach.jpg", "sand")
        File.WriteAllText("outside/note.txt", "remember")
        ' The first start makes the settings key that it opens.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Garlarix")
        ' The path is quoted so it reaches the program as a single argument.
        Dim copy As Child = Run(Built("009_a/src", "a.exe"), """" & Path.GetFullPath("outside/note.txt") & """")
        ' The copy lands directly in the user folder under the source's own name.
        Assert.Equal("remember", File.ReadAllText(UserFolder & "\note.txt"))
        ' The form's window, named a, was shown.
        Assert.Contains("a", copy.Titles)
        Run(Built("009_a/src", "a.exe"), """" & Path.GetFullPath("outside/album") & """")
        ' A folder is copied with its whole tree, down to album\2024\beach.jpg.
        Assert.Equal("sand", File.ReadAllText(Path.Combine(UserFolder & "\album", "2024", "beach.jpg")))
    End Sub

    <Fact>
    Public Sub StartModuleGivesTheErrorForAMissingPathOrATakenName()
        NewWorkFolder()
        Install()
        Directory.CreateDirectory("outside/album")
        File.WriteAllText("outside/album/beach.jpg", "sand")
        ' Takes the name album in advance, so the second start below must refuse it.
        Directory.CreateDirectory(UserFolder & "\album")
        ' A missing source ends in the error box titled Try Again.
        Assert.Contains("Try Again", Run(Built("009_a/src", "a.exe"), "/no/such/file").Titles)
        Assert.Contains("Try Again", Run(Built("009_a/src", "a.exe"), Path.GetFullPath("outside/album")).Titles)
        ' The refused copy left the existing folder empty; nothing was merged into it.
        Assert.Empty(Directory.GetFileSystemEntries(UserFolder & "\album"))
        ' Started with no path, it ends quietly.
        Assert.Equal(0, Run(Built("009_a/src", "a.exe")).ExitCode)
    End Sub
End Class
