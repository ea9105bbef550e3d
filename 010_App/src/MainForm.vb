' Uninstalls the tray-folder program. Main starts MainForm, and its Load handler shows a
' MessageForm explaining the cleanup. RunRemovals does the work in a fixed order: it removes
' context-menu registry keys, keeps the briefcase file by moving it into the user's tray folder,
' and shreds every "Secure Deletions" folder on the profile and on each ready drive through the
' shared FolderShredder. It then deletes shortcuts, registry values and program folders, and
' advances the shared Progress bar from 0 to 100 along the way. GetDirectorySize decides whether
' the shared common-files folder is small enough to delete, and the method ends by exiting the
' application.
Imports System.IO
Imports Microsoft.Win32
Imports Scripting

Public Class MainForm

    Private Const SW_SHOWNORMAL As Short = 1

    ''' <summary>
    ''' Declares the ANSI entry point of the shell's ShellExecute, whose last argument takes a show
    ''' command such as SW_SHOWNORMAL.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, _
    ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, _
    ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' One shredder instance serves every ShredFile and ShredFolder call in RunRemovals, and every
    ''' call here passes 1 as the second argument.
    ''' </summary>
    Dim removal As FolderShredder = New FolderShredder
    ''' <summary>
    ''' RunRemovals drives this form's FolderProgress through 0, 10, 40, 50, 60, 70, 80, 90 and 100,
    ''' then sets the field to Nothing.
    ''' </summary>
    Dim FinProgress As Progress = New Progress

    ''' <summary>
    ''' Late-bound FileSystemObject, so each member call on it is resolved at run time rather than
    ''' checked when compiling.
    ''' </summary>
    Dim fso As Object = CreateObject("Scripting.FileSystemObject")

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Forms and COM objects such as the FileSystemObject expect the UI thread to run in a
    ''' single-threaded apartment.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New MainForm)
    End Sub

#Region "Development"
    ''' <summary>
    ''' Show is modeless, so the message form stays on screen while this handler returns. On Error
    ''' Resume Next keeps a failure here from stopping the main form.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        Dim frmConf As New MessageForm
        With frmConf
            .MessageTextBox.Text = "The Tray Folder program will now verify that all file system entries made by setup have been removed. " & _
            "The 'Secure Deletions' folder will also be shredded when you click 'OK'. This may take a few moments. " & _
            "The amount of time this will take is based upon the size of your Secure Deletions folder."
            .Show()
        End With
    End Sub
#End Region

#Region "Assign File Paths"
    ''' <summary>
    ''' Under On Error Resume Next, a failing step does not stop the method. For example, OpenSubKey
    ''' returns Nothing for a missing key, and the following call on it errors and is skipped. Err
    ''' is cleared only before the two renames and the later move, so an Err.Number test can also
    ''' see an error left by any earlier step.
    ''' </summary>
    Public Sub RunRemovals()
        On Error Resume Next

        Dim drvs() As String, drv As String, drvs2() As String, drv2 As String
        Dim syskey As RegistryKey
        Dim apdkey As RegistryKey

        Dim AllKey As RegistryKey, AllKeyCommand As RegistryKey
        Dim AstKey As RegistryKey, AstKeyCommand As RegistryKey
        Dim FoldKey As RegistryKey, FoldKeyCommand As RegistryKey

        Dim runkey As RegistryKey
        Dim policiesKey As RegistryKey
        Dim recycleFolder As Object

        ' This MessageForm is a new, separate object, so hiding and closing it does not touch the
        ' instance shown in MainForm_Load.
        Dim FinCon As MessageForm = New MessageForm
        FinCon.Hide()
        FinCon.Close()
        FinCon = Nothing

        ' The bar is reset before any work starts; the short sleeps between stages pause the
        ' calling thread.
        FinProgress.Show()
        FinProgress.FolderProgress.Value = 0
        System.Threading.Thread.Sleep(20)

        'Delete Secure Deletions context menu option
        AllKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("AllFilesystemObjects\shell\Secure Deletions", True)
        ' In each of the three classes (AllFilesystemObjects, * and Folder), "command" is deleted
        ' before "Secure Deletions". RegistryKey.DeleteSubKey throws on a key that still has
        ' subkeys, so reversing the order would leave both keys in place.
        AllKey.DeleteSubKey("command")

        'remove the Secure Deletions context menu key in the classes root for AllFilesystemObjects
        AllKeyCommand = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("AllFilesystemObjects\shell", True)
        AllKeyCommand.DeleteSubKey("Secure Deletions")

        'Delete Secure Deletions context menu option
        AstKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\shell\Secure Deletions", True)
        AstKey.DeleteSubKey("command")

        'remove the Secure Deletions context menu key in the classes root for *
        AstKeyCommand = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\shell", True)
        AstKeyCommand.DeleteSubKey("Secure Deletions")

        'Delete Secure Deletions context menu option
        FoldKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\shell\Secure Deletions", True)
        FoldKey.DeleteSubKey("command")

        'remove the Secure Deletions context menu key in the classes root for Folder
        FoldKeyCommand = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\shell", True)
        FoldKeyCommand.DeleteSubKey("Secure Deletions")

        ' Removes the braced-suffix folder at the root of C: only when it exists.
        If fso.FolderExists(("C:\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}")) = True Then
            fso.DeleteFolder(("C:\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}"))
        End If

        FinProgress.FolderProgress.Value = 10
        System.Threading.Thread.Sleep(200)

        ' Moves "Unlock File Cabinets" out of the program folder before that folder is
        ' force-deleted below, so this step must stay ahead of that deletion. For user jdoe the
        ' target is C:\Users\jdoe\jdoe's Tray Folder\Unlock File Cabinets.
        fso.MoveFolder(("C:\Program Files\MyTrayFolder2\Unlock File Cabinets"), _
        (("C:\Users\") + _
        (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Unlock File Cabinets"))))))

        'Rename the latched file for moving to backup start location
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Latched"))) = True Then
            ' The briefcase file is renamed into the user's tray folder first, so the shred below
            ' runs only on whatever is still left at the old path. A rename that fails, as onto a
            ' name already taken, leaves the file whole for the move further down.
            Err.Clear()
            Rename(("C:\Users\" + (Environment.UserName + "\AppData\Latched")), _
            (("C:\Users\") + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\tfBriefcase Contents.zip"))))))

            System.Threading.Thread.Sleep(100)

            ' Shredding is gated on the rename raising no error; a failed rename leaves Latched at
            ' the old path untouched for the move near the end.
            If Err.Number = 0 Then removal.ShredFile(("C:\Users\" + (Environment.UserName + "\AppData\Latched")), 1, False)
        End If

        'Make sure that the latched file was removed
        System.Threading.Thread.Sleep(100)

        ' When Latched did not exist, Err was not cleared, so an error from any earlier step also
        ' skips this delete.
        If Err.Number = 0 And fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Latched"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Latched")))
        End If

        ' Latched.zip is renamed to the same "tfBriefcase Contents.zip" target as Latched. Rename
        ' raises an error when that name is already taken, so if Latched was renamed first,
        ' Latched.zip stays where it is and is neither shredded nor deleted.
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Latched.zip"))) = True Then
            Err.Clear()
            Rename(("C:\Users\" + (Environment.UserName + "\AppData\Latched.zip")), _
            (("C:\Users\") + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\tfBriefcase Contents.zip"))))))

            System.Threading.Thread.Sleep(100)

            If Err.Number = 0 Then removal.ShredFile(("C:\Users\" + (Environment.UserName + "\AppData\Latched.zip")), 1, False)
        End If

        'Make sure that the latched file was removed
        System.Threading.Thread.Sleep(100)

        If Err.Number = 0 And fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Latched.zip"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Latched.zip")))
        End If

        ' The braced profile folder is shredded here and checked again further down, because later
        ' steps can recreate it by renaming.
        If fso.FolderExists((("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")))) = True Then
            removal.ShredFolder(("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")), 1)
        End If

        FinProgress.FolderProgress.Value = 40
        System.Threading.Thread.Sleep(200)

        'Delete Shortcuts folder and contents
        If fso.FolderExists(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shortcuts")))))) = True Then
            fso.DeleteFolder(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shortcuts"))))))
        End If

        If fso.FileExists(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\File Cabinets.lnk")))))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\File Cabinets.lnk"))))))
        End If

        If fso.FileExists(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Options.lnk")))))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Options.lnk"))))))
        End If

        If fso.FileExists(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shortcuts\Latch.lnk")))))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shortcuts\Latch.lnk"))))))
        End If

        If fso.FileExists(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shortcuts\Unlatch.lnk")))))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shortcuts\Unlatch.lnk"))))))
        End If

        'Delete the Backup if it is on the C Drive
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\Backup.lnk"))) = True Then
            ' The second argument True forces deletion even when the file is read-only.
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\Backup.lnk")), True)
        End If

        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk")))
        End If

        If fso.FolderExists("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Tools\Shredder\Recycle Bin.{645FF040-5081-101B-9F08-00AA002F954E}")))) = True Then
            Rename(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shredder\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}"))))), ("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\Shredder\Recycle"))))))
            recycleFolder = fso.GetFolder(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Tools\Recycle")))))

            'Remove archive, hidden, and system attributes
            recycleFolder.Attributes = 0

        End If

        'Delete Shedder folder
        If fso.FolderExists("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Tools\Shredder")))) = True Then
            ' Force-deletes the whole Shredder folder with everything in it.
            fso.DeleteFolder(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Tools\Shredder")))), True)
        End If

        'Delete File Encryption folder
        If fso.FolderExists("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Tools\File Encryption")))) = True Then
            fso.DeleteFolder(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Tools\File Encryption")))), True)
        End If

        'Delete other programs
        If fso.FileExists(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\The Notifier.lnk")))))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder\Tools\The Notifier.lnk"))))))
        End If

        FinProgress.FolderProgress.Value = 50
        System.Threading.Thread.Sleep(200)

        ' Both the plain and the braced profile folder names are shredded, since either may be
        ' present.
        If fso.FolderExists(("C:\Users\" + (Environment.UserName + "\Secure Deletions"))) = True Then
            removal.ShredFolder(("C:\Users\" + (Environment.UserName + "\Secure Deletions")), 1)
        End If

        If fso.FolderExists(("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}"))) = True Then
            removal.ShredFolder(("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")), 1)
        End If

        'Loop through the logical drives and delete unwanted files
        drvs = Directory.GetLogicalDrives
        ' GetLogicalDrives returns roots such as "C:\", so drv + "Secure Deletions" gives
        ' "C:\Secure Deletions". IsReady skips drives that cannot be read, such as an empty
        ' optical drive. In this pass the braced folder is renamed to the plain name and then
        ' shredded.
        For Each drv In drvs
            Dim oDrvs As Drive = fso.GetDrive(drv)

            If oDrvs.IsReady Then
                If fso.FolderExists((drv + "Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")) = True Then
                    Rename(drv + "Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}", drv + "Secure Deletions")
                End If

                System.Threading.Thread.Sleep(100)

                If fso.FolderExists((drv + "Secure Deletions")) = True Then
                    removal.ShredFolder(drv + "Secure Deletions", 1)
                End If

            End If
        Next

        'Loop through the logical drives and delete unwanted files
        drvs2 = Directory.GetLogicalDrives
        ' A second pass over the drives shreds either name directly, which catches a braced folder
        ' whose rename failed in the first pass.
        For Each drv2 In drvs2
            Dim oDrvs2 As Drive = fso.GetDrive(drv2)

            If oDrvs2.IsReady Then
                If fso.FolderExists((drv2 + "Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")) = True Then
                    removal.ShredFolder(drv2 + "Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}", 1)
                End If


                If fso.FolderExists((drv2 + "Secure Deletions")) = True Then
                    removal.ShredFolder(drv2 + "Secure Deletions", 1)
                End If

            End If
        Next

        'Delete the Secure Deletion from the C Drive
        If fso.FolderExists(("C:\Users\" + (Environment.UserName + "\Secure Deletions"))) = True Then
            ' The plain profile folder is renamed back to the braced name and then force-deleted.
            ' If the rename fails, the deletion of the braced path finds nothing there.
            Rename(("C:\Users\" + (Environment.UserName + "\Secure Deletions")), _
            ("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")))

            System.Threading.Thread.Sleep(100)

            fso.DeleteFolder(("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")), True)
        End If

        ' Final check that removes the braced profile folder if any earlier step left it behind.
        If fso.FolderExists(("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}"))) = True Then
            fso.DeleteFolder(("C:\Users\" + (Environment.UserName + "\Secure Deletions.{645FF040-5081-101B-9F08-00AA002F954E}")), True)
        End If

        FinProgress.FolderProgress.Value = 60
        System.Threading.Thread.Sleep(200)

        dim garlarixkey as RegistryKey
        ' Opens the vendor key under Software as writable and removes the whole "Tray Folder"
        ' subtree. If the key is missing, the error is skipped.
        garlarixkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix\", true)
        garlarixkey.DeleteSubKeyTree("Tray Folder")

        FinProgress.FolderProgress.Value = 70
        System.Threading.Thread.Sleep(200)

        syskey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings", True)
        ' DeleteSubKeyTree removes TS1Zone with all its subkeys. The single-argument DeleteValue
        ' raises an error when "mTrayFolder" is absent, and that error is skipped.
        syskey.DeleteSubKeyTree("TS1Zone")

        runkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        runkey.DeleteValue("mTrayFolder")

        FinProgress.FolderProgress.Value = 80
        System.Threading.Thread.Sleep(200)

        FinProgress.FolderProgress.Value = 90
        System.Threading.Thread.Sleep(200)

        ' Force-deletes the Overwrite folder inside the program folder before the program folder
        ' itself goes.
        If fso.FolderExists(("C:\Program Files\MyTrayFolder2\Overwrite")) = True Then
            fso.DeleteFolder(("C:\Program Files\MyTrayFolder2\Overwrite"), True)
        End If

        'The purpose of uninstall is to remove the system entries and leave the personal tray folder unharmed
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Latched"))) = True Then
            ' The leftover encoded briefcase file is kept by moving it into the tray folder as a
            ' zip, rather than being lost. The message appears only when the file was still
            ' present and the move took it.
            Err.Clear()
            fso.MoveFile(("C:\Users\" + (Environment.UserName + "\AppData\Latched")), _
            (("C:\Users\") + (Environment.UserName + ("\" + (Environment.UserName + "'s Tray Folder\Latched.zip")))))

            If Err.Number = 0 Then MsgBox("There was a Tray Folder Briefcase 'Latched' file located " & _
            "under your profile in the Application Data folder. The contents of this 'Latched' file, " & _
            "which is a result of having the tfBriefcase Latched/encoded, has been moved to your " & _
            "Tray Folder anf placed in a zipped/compressed file. Be sure to located this compressed " & _
            "file and, if necessary, secure its contents.", MsgBoxStyle.Exclamation, Nothing)
        End If

        System.Threading.Thread.Sleep(200)

        ' A move that failed leaves the file whole; only what a move without error left behind is
        ' shredded.
        If Err.Number = 0 And fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Latched"))) = True Then
            removal.ShredFile(("C:\Users\" + (Environment.UserName + "\AppData\Latched")), 1, False)
        End If

        'Delete the Purchase link
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\Start Menu\Programs\Tray Folder\Purchase.url"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\Start Menu\Programs\Tray Folder\Purchase.url")), True)
        End If

        'Delete Tray Folder folder within Start Menu
        If fso.FolderExists("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Tray Folder")) = True Then
            fso.DeleteFolder("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\Start Menu\Programs\Tray Folder"))
        End If

        'Delete the tfbriefcase from the SendTo folder
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\tfbriefcase.lnk"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\tfbriefcase.lnk")), True)
        End If

        'Delete the Backup if it is on the C Drive
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\Backup.lnk"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\Backup.lnk")), True)
        End If

        'Delete the My Tray Folder shortcut from the C Drive
        If fso.FileExists(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk"))) = True Then
            fso.DeleteFile(("C:\Users\" + (Environment.UserName + "\AppData\Roaming\Microsoft\Windows\SendTo\My Tray Folder.lnk")), True)
        End If

        policiesKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Policies\Explorer", True)
        ' GetValue falls back to False when the value is missing, and False never equals 1, so the
        ' policy is written back as 0 only when it was set to 1.
        If policiesKey.GetValue("NoLowDiskSpaceChecks", False) = 1 Then
            policiesKey.SetValue("NoLowDiskSpaceChecks", 0)
        End If

        'Delete the program folder
        If fso.FolderExists(("C:\Program Files\MyTrayFolder2")) = True Then
            fso.DeleteFolder(("C:\Program Files\MyTrayFolder2"), True)
        End If

        FinProgress.FolderProgress.Value = 100

        System.Threading.Thread.Sleep(1000)
        ' After this line FinProgress is Nothing for the rest of this form's life.
        FinProgress.Hide()
        FinProgress = Nothing

        'The purpose of uninstall is to remove the system entries and leave the personal tray folder unharmed
        MsgBox("In order to avoid the risk of removing your personal folders and/or files " & _
        "your personal tray folder will not be removed by this uninstall." & vbCrLf & "     " & _
        vbCrLf & "The personal tray folder is typically located under the user's profile on " & _
        "the C:\Drive." & vbCrLf & "     " & vbCrLf & "More specifically at...   " & _
        "C:\Users\" + (Environment.UserName + ("\" + (Environment.UserName + ("'s Tray Folder" & vbCrLf & "     " & _
        vbCrLf & "IMPORTANT: Make sure any personal folders and files located in your tray folder " & _
        "are secured." & vbCrLf & "     " & vbCrLf & "Delete your tray folder once you have your " & _
        "data secure." & vbCrLf & "     " & vbCrLf & _
        "The Secure Deletions folder has been shredded and removed.")))), MsgBoxStyle.Information, Nothing)

        System.Threading.Thread.Sleep(100)

        ' Deletes the Run value again, this time with throwOnMissingValue set to False, so no
        ' error arises when the earlier deletion already removed it.
        runkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        runkey.DeleteValue("mTrayFolder", False)

        Dim strSubKeys As String()
        Dim intIndex As Integer
        Dim sKey As String
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim softregkey As RegistryKey

        ' Deletes "Tray Folder" under the vendor key if it survived the earlier tree deletion. The
        ' name test is an exact string match, and DeleteSubKey here fails if that key still has
        ' subkeys.
        softregkey = Microsoft.Win32.Registry.CurrentUser
        softregkey = softregkey.OpenSubKey("Software\Garlarix", True)

        'Get subkeys
        strSubKeys = softregkey.GetSubKeyNames()
        'Check each value in subkeys
        For intIndex = 0 To strSubKeys.Length - 1
            sKey = strSubKeys(intIndex)
            If sKey = "Tray Folder" Then
                objKey = softregkey.OpenSubKey(sKey)
                softregkey.DeleteSubKey(sKey)
            End If
        Next

        ' Deletes TS1Zone again with throwOnMissingSubKey set to False, so a key that is already
        ' gone causes no error.
        apdkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Settings", True)
        apdkey.DeleteSubKey("TS1Zone", False)


        ' The vendor key itself is deleted only when it has no subkeys left, so any other subkeys
        ' under it keep it in place. If the key is missing, the SubKeyCount read errors and iCount
        ' stays 0, and the deletion with False raises nothing for a missing key.
        Dim oBKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Garlarix", False)
        Dim iCount As Integer = oBKey.SubKeyCount
        If iCount = 0 Then
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKey("Software\Garlarix", False)
        End If


        'Remove common garlarix folder here
        'Potential problem is that this might be used by multiple garlarix applications
        If fso.FolderExists(("C:\Program Files\Common Files\Garlarix\mTrayFolder")) = True Then
            ' Force-deletes this program's subfolder of the shared common-files folder.
            fso.DeleteFolder(("C:\Program Files\Common Files\Garlarix\mTrayFolder"), True)
        End If

        ' The shared folder is force-deleted only when its files total fewer than 20 bytes. An
        ' empty tree gives 0 and is deleted, while one 1 KB file gives 1024 and keeps it. A
        ' missing folder also gives 0, and the DeleteFolder error is then skipped.
        Dim sDir As String = "C:\Program Files\Common Files\Garlarix"
        Dim s As Long = GetDirectorySize(sDir, True)

        Dim iFolderSizeInMB As Integer
        Dim sFolderSizeString As String
        iFolderSizeInMB = s \ 1048576
        sFolderSizeString = s \ 1024

        If s < 20 Then
            fso.DeleteFolder(("C:\Program Files\Common Files\Garlarix"), True)
        End If

        ' Ends the message loop and closes the open forms, so the program exits once cleanup is
        ' done.
        System.Windows.Forms.Application.Exit()

    End Sub

    ''' <summary>
    ''' Sums the Length of every file in DirPath and, when IncludeSubFolders is True, recursively
    ''' adds each subfolder's total. For example, files of 10 and 5 bytes plus a subfolder holding 7
    ''' bytes return 22. Any exception is caught: if the directory is missing or its files cannot be
    ''' listed, the call returns what it had summed so far, 0 if nothing yet. A failing subfolder
    ''' returns its own partial sum and its parent carries on with the next one.
    ''' </summary>
    Public Function GetDirectorySize(ByVal DirPath As String, ByVal IncludeSubFolders As Boolean) As Long
        Dim usedSpace As Long
        Dim oFolder As New IO.DirectoryInfo(DirPath)
        Dim objFile As IO.FileInfo
        Dim objFolder As IO.DirectoryInfo

        Try
            For Each objFile In oFolder.GetFiles
                usedSpace += objFile.Length
            Next objFile
            If IncludeSubFolders = True Then
                For Each objFolder In oFolder.GetDirectories
                    usedSpace += GetDirectorySize(objFolder.FullName, IncludeSubFolders)
                Next objFolder
            End If
        Catch ex As Exception

        End Try
        Return usedSpace
    End Function
#End Region

End Class
