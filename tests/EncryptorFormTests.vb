Imports System.IO
Imports FileEncryptor

Public Class EncryptorFormTests
    ''' <summary>
    ''' The form's outputs go below this folder: Encrypted Files for .enc results and Decrypted
    ''' Files for restored ones, as the destination checks show.
    ''' </summary>
    Private Shared ReadOnly Encryption As String = UserFolder & "\Tools\File Encryption"

    ''' <summary>
    ''' Install runs before the form is built, so the form sees the installer's registry values, ins
    ''' among them. The caller owns the returned form and disposes it through Using.
    ''' </summary>
    Private Shared Function Opened() As EncryptorForm
        Install()
        Dim form As New EncryptorForm()
        form.Show()
        Return form
    End Function

    ''' <summary>Types the source file's path, as Browse would set it.</summary>
    Private Shared Sub Choose(ByVal form As EncryptorForm, ByVal file As String)
        ' Setting Text skips the file dialog. The form still updates the destination box and both
        ' buttons from the change, as the first test checks.
        Find(Of TextBox)(form, "txtSource").Text = Path.GetFullPath(file)
    End Sub

    <Fact>
    Public Sub ChoosingASourceSetsTheDestinationAndTheButton()
        NewWorkFolder()
        ' Both files exist, so each choice below is a real file.
        File.WriteAllText("notes.txt", "plain")
        File.WriteAllText("notes.txt.enc", "sealed")
        Using form As EncryptorForm = Opened()
            Choose(form, "notes.txt")
            ' For example, notes.txt maps to Encrypted Files\notes.txt.enc, while a .enc source
            ' maps to Decrypted Files with the .enc removed.
            Assert.Equal(Encryption & "\Encrypted Files\notes.txt.enc", Find(Of TextBox)(form, "txtDestination").Text)
            Assert.True(Find(Of Button)(form, "btnEncrypt").Enabled)
            Assert.False(Find(Of Button)(form, "btnDecrypt").Enabled)
            Choose(form, "notes.txt.enc")
            Assert.Equal(Encryption & "\Decrypted Files\notes.txt", Find(Of TextBox)(form, "txtDestination").Text)
            Assert.False(Find(Of Button)(form, "btnEncrypt").Enabled)
            Assert.True(Find(Of Button)(form, "btnDecrypt").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub EncryptKeepingTheOriginalThenDecryptGivesTheBytesBackOnlyWithItsPassword()
        NewWorkFolder()
        ' 3000 bytes cycling through 0 to 250, so the round trip must keep the exact length and
        ' every byte value in that range.
        Dim original() As Byte = Enumerable.Range(0, 3000).Select(Function(i) CByte(i Mod 251)).ToArray()
        File.WriteAllBytes("photo.jpg", original)
        Using form As EncryptorForm = Opened()
            Choose(form, "photo.jpg")
            Using answers As New Dialogs()
                ' No password has been typed, so the only message is the prompt for one, and no
                ' output file is written.
                Find(Of Button)(form, "btnEncrypt").PerformClick()
                Assert.Equal({"Please enter password."}, answers.Seen)
            End Using
            Assert.False(File.Exists(Encryption & "\Encrypted Files\photo.jpg.enc"))

            ' A short password and one of more than eight characters.
            For Each password As String In {"s3cret", "a much longer passphrase"}
                Choose(form, "photo.jpg")
                Find(Of TextBox)(form, "txtPassword").Text = password
                ' OK answers the first box. No answers the question on the original, which is why
                ' the last message says it was kept.
                Using answers As New Dialogs("OK", "No")
                    Find(Of Button)(form, "btnEncrypt").PerformClick()
                    Assert.Equal("The original file has NOT been destroyed.", answers.Seen.Last())
                End Using
                Assert.NotEqual(original, File.ReadAllBytes(Encryption & "\Encrypted Files\photo.jpg.enc"))

                ' The sealed output is copied into the working folder, so decrypting reads it from
                ' there and writes to Decrypted Files.
                File.Copy(Encryption & "\Encrypted Files\photo.jpg.enc", "photo.jpg.enc", True)
                Choose(form, "photo.jpg.enc")
                Find(Of TextBox)(form, "txtPassword").Text = "wrong"
                Using answers As New Dialogs()
                    ' A wrong password gives this single message and nothing else.
                    Find(Of Button)(form, "btnDecrypt").PerformClick()
                    Assert.Equal({"The source file could not be decrypted."}, answers.Seen)
                End Using
                Find(Of TextBox)(form, "txtPassword").Text = password
                ' With no answers queued, every box is clicked OK.
                Using New Dialogs()
                    Find(Of Button)(form, "btnDecrypt").PerformClick()
                End Using
                Assert.Equal(original, File.ReadAllBytes(Encryption & "\Decrypted Files\photo.jpg"))
            Next
            ' Both passes answered No, so the original is untouched.
            Assert.Equal(original, File.ReadAllBytes("photo.jpg"))
        End Using
    End Sub

    <Fact>
    Public Sub EncryptDestroyingTheOriginalShredsItAndShowsItInExplorer()
        ' The returned folder is needed twice: it goes on PATH, and the recording Explorer is
        ' expected to be told it.
        Dim work As String = NewWorkFolder()
        ' A recording Explorer: it keeps the folder that it is asked to open and the shredded file.
        File.WriteAllText("Explorer", "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > opened; cp 00000000 inspected" & vbLf)
        ' The script must be executable before the form can start it, so the chmod process is
        ' waited for.
        Process.Start(New ProcessStartInfo("chmod", "+x Explorer") With {.UseShellExecute = False}).WaitForExit()
        ' Changes this test process's own PATH, since the form runs in process. Putting the
        ' working folder first makes this Explorer win.
        Environment.SetEnvironmentVariable("PATH", work & ":" & Environment.GetEnvironmentVariable("PATH"))
        File.WriteAllText("letter.txt", "dear diary")
        Using form As EncryptorForm = Opened()
            Choose(form, "letter.txt")
            Find(Of TextBox)(form, "txtPassword").Text = "pw"
            ' The two Yes answers choose to destroy the original.
            Using answers As New Dialogs("OK", "Yes", "Yes")
                Find(Of Button)(form, "btnEncrypt").PerformClick()
                Assert.Equal("The original file has been destroyed.", answers.Seen.Last())
            End Using
        End Using
        Assert.Equal(work, File.ReadAllText("opened"))
        ' The snapshot was taken when Explorer started. It holds 11 '3' characters: one more than
        ' the 10 of "dear diary".
        Assert.Equal(New String("3"c, "dear diary".Length + 1), File.ReadAllText("inspected"))
        Assert.False(File.Exists("letter.txt"))
        ' The shredded file is removed once Explorer has been started.
        Assert.False(File.Exists("00000000"))
        Assert.True(File.Exists(Encryption & "\Encrypted Files\letter.txt.enc"))

        ' A folder that takes the shredded file's name: the user is told that the shred failed.
        Directory.CreateDirectory("00000000")
        File.WriteAllText("letter.txt", "dear diary")
        Using form As EncryptorForm = Opened()
            Choose(form, "letter.txt")
            Find(Of TextBox)(form, "txtPassword").Text = "pw"
            ' Only one Yes is queued, so any further box is clicked OK.
            Using answers As New Dialogs("OK", "Yes")
                Find(Of Button)(form, "btnEncrypt").PerformClick()
                ' The message names the full path of the file that could not be shredded.
                Assert.Equal("Failed to shred file: " & Path.GetFullPath("letter.txt"), answers.Seen.Last())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheFieldsAndDisablesBothButtons()
        NewWorkFolder()
        File.WriteAllText("notes.txt", "plain")
        Using form As EncryptorForm = Opened()
            Choose(form, "notes.txt")
            Find(Of TextBox)(form, "txtPassword").Text = "pw"
            Find(Of Button)(form, "clearbtn").PerformClick()
            For Each box As String In {"txtSource", "txtPassword", "txtDestination"}
                Assert.Equal("", Find(Of TextBox)(form, box).Text)
            Next
            Assert.False(Find(Of Button)(form, "btnEncrypt").Enabled)
            Assert.False(Find(Of Button)(form, "btnDecrypt").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CloseWarnsOfASecurityRiskOnlyWhenDecryptedFilesHoldsAFile()
        NewWorkFolder()
        Directory.CreateDirectory(Encryption & "\Decrypted Files")
        ' Run in a child process because Close exits the application, which would end the test run
        ' itself. An empty Decrypted Files folder gives no warning.
        Assert.DoesNotContain("SECURITY RISK", RunAlone("EncryptorFormTests.Close").Output)
        File.WriteAllText(Path.Combine(Encryption & "\Decrypted Files", "plain.txt"), "secret")
        Assert.Contains("SECURITY RISK", RunAlone("EncryptorFormTests.Close").Output)
    End Sub

    ''' <summary>Run alone, since Close exits the application: prints the messages that it shows.</summary>
    Public Shared Sub Close()
        ' In the child process, Opened installs the settings again before building the form.
        Using form As EncryptorForm = Opened(), answers As New Dialogs()
            Find(Of Button)(form, "CloseBtn").PerformClick()
            ' The parent reads this text back as the child's Output.
            Console.Write(String.Join(vbLf, answers.Seen))
        End Using
    End Sub

    <Fact>
    Public Sub StartEndsAtOnceUnlessTheInstallerSetIns()
        ' A window that stays open would be closed only at Run's deadline, and so not end with 0.
        NewWorkFolder()
        ' The pairs are written after the installer's defaults, so ins 0 replaces the 1.
        Install("ins", 0)
        Assert.Equal(0, Run(Built("001_FileEncryptor/src", "FileEncryptor.exe")).ExitCode)
        ' With the whole settings key gone, the program must also end on its own.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(SettingsKey)
        Assert.Equal(0, Run(Built("001_FileEncryptor/src", "FileEncryptor.exe")).ExitCode)
    End Sub
End Class
