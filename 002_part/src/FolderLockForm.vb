' Windows Forms window that hides and restores folders by renaming them. Main starts a single
' form. On load, the form stops if another process with the same name is running, and it ends
' unless a per-user registry value holds 1. The lock handler renames a chosen folder to a typed
' name plus a fixed GUID suffix, and the unlock handler renames it back to a plain name and resets
' its attributes. Both handlers hide the form while dialogs are open and show it again on cancel,
' empty input or an exception.
Imports Microsoft.Win32
Imports System.Threading
Imports System.IO

Public Class FolderLockForm

    ''' <summary>
    ''' STAThread is needed because the folder browser and other shell dialogs require a
    ''' single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New FolderLockForm())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub FolderLockForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' The array from GetProcessesByName includes this process, so an upper bound above zero
        ' means at least two processes share the name.
        If UBound(Diagnostics.Process.GetProcessesByName _
         (Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 _
         Then MsgBox("This program is already running !", MsgBoxStyle.Critical, "Fallout[FileFolder Cabinet]") : Application.Exit() : Exit Sub
        Dim regKey As RegistryKey, regVal As Object
        ' The key is opened writable, and GetValue falls back to 0 when "ins" is absent, so the
        ' program keeps running only when that value equals 1.
        regKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        regVal = regKey.GetValue("ins", 0.0)
        If Not regVal = 1 Then End
    End Sub

    Private Sub LockButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockButton.Click
        Try
            Me.Opacity = 50
            System.Threading.Thread.Sleep(300)
            ' Opacity goes to 0 so the form is hidden while the user browses, and every path below
            ' sets it back to 100.
            Me.Opacity = 0
            Dim dialog As New FolderBrowserDialog
            If dialog.ShowDialog = DialogResult.Cancel Then
                Me.Opacity = 50
                System.Threading.Thread.Sleep(300)
                Me.Opacity = 100
            Else
                Dim parentPath As String
                Dim folderPath As String
                parentPath = dialog.SelectedPath
                folderPath = dialog.SelectedPath
                ' GetParent gives the containing folder, e.g. C:\Data for C:\Data\Photos, which is
                ' where the renamed folder is placed.
                parentPath = System.IO.Directory.GetParent(parentPath).ToString
                ' The whole path is compared, so this matches a folder whose name is exactly the
                ' suffix with nothing before it.
                If folderPath = System.IO.Path.Combine(parentPath, ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}") Then
                    MsgBox("This folder appears to have already been locked. Please try again.", MsgBoxStyle.Information)
                    Me.Opacity = 50
                    System.Threading.Thread.Sleep(300)
                    Me.Opacity = 100
                    Return
                End If
                Dim newName As String
                newName = InputBox("Enter a name for the folder. Only the name will be visible.", "FolderLock")
                ' Cancel on the InputBox also returns an empty string, so it takes this branch.
                If newName = "" Then
                    MsgBox("You need to enter a name for the folder. This name will be visible. Please try again.", MsgBoxStyle.Information, "FolderLock")
                    Me.Opacity = 50
                    System.Threading.Thread.Sleep(300)
                    Me.Opacity = 100
                Else
                    ' The lock is a rename within the same parent: C:\Data\Photos with the name
                    ' Secret becomes C:\Data\Secret plus the suffix. Path characters that are not
                    ' allowed, or an existing target, make Move throw into the Catch below.
                    System.IO.Directory.Move(folderPath, parentPath & "\" & newName & ".{0CD7A5C0-9F37-11CE-AE65-08002B2E1262}")
                    System.Threading.Thread.Sleep(300)
                    MsgBox("Your folder has been locked.", MsgBoxStyle.Information, "Lock Folder")
                    If MessageBox.Show("Do you have other folders you want to lock or unlock?", "Continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Me.Opacity = 50
                        System.Threading.Thread.Sleep(300)
                        Me.Opacity = 100
                    Else
                        ' Answering No ends the whole application rather than returning to the
                        ' form.
                        Application.Exit()
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failure in browsing, renaming or resetting attributes shows only this generic
            ' message, and the form is shown again.
            MsgBox("There was an error.", MsgBoxStyle.Exclamation, "Try Again")
            Me.Opacity = 50
            System.Threading.Thread.Sleep(300)
            Me.Opacity = 100
        End Try
    End Sub

    Private Sub UnlockButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnlockButton.Click
        Try
            Me.Opacity = 50
            System.Threading.Thread.Sleep(300)
            Me.Opacity = 0
            MsgBox("Select a folder you have locked. Be sure it is a Cabinet.")
            Dim dialog As New FolderBrowserDialog
            If dialog.ShowDialog = DialogResult.Cancel Then
                Me.Opacity = 50
                System.Threading.Thread.Sleep(300)
                Me.Opacity = 100
            Else
                Dim parentPath As String
                Dim folderPath As String
                folderPath = dialog.SelectedPath
                ' VB compares Nothing as an empty string here, so an empty selection also returns
                ' early with the form restored.
                If folderPath = Nothing Then
                    Me.Opacity = 50
                    System.Threading.Thread.Sleep(300)
                    Me.Opacity = 100
                    Return
                End If
                parentPath = folderPath
                parentPath = System.IO.Directory.GetParent(parentPath).ToString
                Dim newName As String
                newName = InputBox("Enter a name for the folder. The folder will be made visible.", "Unlock")
                If newName = "" Then
                    MsgBox("You need to name the folder. The folder will be made visible. Please try again.", MsgBoxStyle.Information, "Unlock Folder")
                    Me.Opacity = 50
                    System.Threading.Thread.Sleep(300)
                    Me.Opacity = 100
                Else
                    ' The suffix is dropped by renaming to the typed name alone, e.g.
                    ' C:\Data\Secret plus suffix with the name Photos becomes C:\Data\Photos. Any
                    ' name is accepted, not only the folder's earlier one.
                    System.IO.Directory.Move(folderPath, parentPath & "\" & newName)
                    Dim newPath As String
                    newPath = parentPath & "\" & newName
                    ' vbNormal clears attributes such as hidden, system or read-only on the
                    ' restored folder.
                    SetAttr(newPath, vbNormal)
                    MsgBox("Your folder has been unlocked.", MsgBoxStyle.Information, "Lock Folder")
                    If MessageBox.Show("Do you have other folders you want to lock or unlock?", "Continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Me.Opacity = 50
                        System.Threading.Thread.Sleep(300)
                        Me.Opacity = 100
                    Else
                        Application.Exit()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("There was an error.", MsgBoxStyle.Exclamation, "Try Again")
            Me.Opacity = 50
            System.Threading.Thread.Sleep(300)
            Me.Opacity = 100
        End Try
    End Sub
End Class
