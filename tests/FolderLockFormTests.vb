Imports System.IO

''' <summary>
''' FolderLockForm renames in place only under MONO_IOMAP=all (see NOTES.md), which the other
''' programs must not have, so each job runs alone in a process of its own.
''' </summary>
Public Class FolderLockFormTests
    ''' <summary>
    ''' Appended to a folder's name to lock it. A folder whose name already ends with it is refused
    ''' as locked.
    ''' </summary>
    Private Const Suffix As String = ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}"

    <Fact>
    Public Sub LockRenamesTheChosenFolderBesideItAndRefusesAnEmptyNameOrALockedFolder()
        NewWorkFolder()
        ' The real work happens in Lock, run in a child process with MONO_IOMAP=all set only
        ' there.
        RunAlone("FolderLockFormTests.Lock", "MONO_IOMAP=all")
    End Sub

    ''' <summary>
    ''' Public and Shared so the harness's Main can invoke it by name in the child.
    ''' </summary>
    Public Shared Sub Lock()
        Install()
        Directory.CreateDirectory("data/Photos")
        Directory.CreateDirectory("data/" & Suffix)
        Using form As New FolderLockForm()
            form.Show()
            ' The folder dialog takes the path and the name box takes an empty string, which gives
            ' the error.
            Using answers As New Dialogs(Path.GetFullPath("data/Photos"), "")
                Find(Of Button)(form, "btnLock").PerformClick()
                Assert.Equal({"You need to enter a name for the folder. This name will be visible. Please try again."}, answers.Seen)
            End Using
            ' Only the folder path is queued; the check rejects the locked name before any name is
            ' asked for.
            Using answers As New Dialogs(Path.GetFullPath("data/" & Suffix))
                Find(Of Button)(form, "btnLock").PerformClick()
                Assert.Equal({"This folder appears to have already been locked. Please try again."}, answers.Seen)
            End Using
            ' Nothing has been renamed yet. Ordinal ordering puts the name starting with "."
            ' before "Photos".
            Assert.Equal({Suffix, "Photos"}, Directory.GetDirectories("data").Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d, StringComparer.Ordinal))

            ' Queued in order: the folder, the new name Box, then OK and Yes for the boxes that
            ' follow. Seen(0) is the confirmation.
            Using answers As New Dialogs(Path.GetFullPath("data/Photos"), "Box", "OK", "Yes")
                Find(Of Button)(form, "btnLock").PerformClick()
                Assert.Equal("Your folder has been locked.", answers.Seen(0))
            End Using
        End Using
        ' Photos became Box with the suffix, in the same parent folder.
        Assert.Equal({Suffix, "Box" & Suffix}, Directory.GetDirectories("data").Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub UnlockGivesTheLockedFolderTheEnteredName()
        NewWorkFolder()
        RunAlone("FolderLockFormTests.Unlock", "MONO_IOMAP=all")
    End Sub

    Public Shared Sub Unlock()
        Install()
        Directory.CreateDirectory("data/Box" & Suffix)
        ' Queued in order: OK for the first box, the locked folder, the new name Photos, then OK
        ' and Yes. Seen(1) is the confirmation.
        Using form As New FolderLockForm(), answers As New Dialogs("OK", Path.GetFullPath("data/Box" & Suffix), "Photos", "OK", "Yes")
            form.Show()
            Find(Of Button)(form, "btnUnlock").PerformClick()
            Assert.Equal("Your folder has been unlocked.", answers.Seen(1))
        End Using
        ' The suffix and the old name are both gone, leaving only the entered name.
        Assert.Equal({"Photos"}, Directory.GetDirectories("data").Select(Function(d) Path.GetFileName(d)))
    End Sub
End Class
