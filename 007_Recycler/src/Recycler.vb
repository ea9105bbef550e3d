' Hides or restores a "Recycle" folder under the user's Tray Folder\Tools directory by renaming it
' with or without the Ext suffix. On load the form stops if another process with the same name is
' running, then hides itself and creates the plain folder if neither form exists. If the suffixed
' folder is missing, SecureFolder appends the suffix and then sets the folder's attributes
' according to the "vsfc" registry value. Otherwise Unsecure removes the suffix and resets the
' attributes. Every path ends the process with End, so the form never stays open.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Partial Friend Class Recycler
#Region "Windows Api Calls..."
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer
	
	Private Declare Function ShellExecute Lib "shell32.dll"  Alias "ShellExecuteA"(ByVal hwnd As Integer,ByVal lpOperation As String,ByVal lpFile As String,ByVal lpParameters As String,ByVal lpDirectory As String,ByVal nShowCmd As Integer) As Integer
	
	Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hwnd As Integer,ByRef lpdwProcessId As Integer) As Integer
	
	Private Declare Function shEmptyRecycleBin Lib "shell32.dll"  Alias "SHEmptyRecycleBinA"(ByVal hwnd As Integer,ByVal RootPath As String,ByVal dwFlags As Integer) As Integer
	
	Private Declare Function PathMakeSystemFolder Lib "shlwapi.dll"  Alias "PathMakeSystemFolderA"(ByVal pszPath As String) As Long
#End Region
	Private Const SW_SHOWNORMAL As Short = 1
	''' <summary>
	''' Whether the folder name carries this suffix is how Load and SecureFolder tell the secured
	''' state from the unsecured one.
	''' </summary>
	Private Const Ext As String = ".{645FF040-5081-101B-9F08-00AA002F954E}"
	Private LastWindowState As Short
	Private Windows As String
    Private fldr As Object
    ''' <summary>
    ''' The WSH FileSystemObject is shared by all three methods for existence checks and attribute
    ''' access.
    ''' </summary>
    Private fso As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObjectClass
#Region "Form Tools..."	
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Private Sub Recycler_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' A UBound above zero means at least two processes share this name. For example, one
        ' earlier instance plus this one gives an array of length 2 and a UBound of 1.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then 'Process is already running!
            MsgBox("The r2 run command is already running !", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fallout[The Recycler]")
            End
        End If
        ' The form stays hidden, so the user sees only message boxes.
        Me.Visible = False
        ' On first run neither form exists, so the plain folder is created for SecureFolder to
        ' rename below.
        If fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle") Or fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}") Then
        Else
            MkDir("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle")
        End If
        ' If the suffixed folder is absent, the folder is secured; if it is present, control falls
        ' through to Unsecure. Both branches end with End.
        If fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}") Then
        Else
            Dim Path As String = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle"  'Protect
            If Trim(Path) = vbNullString Then Exit Sub
            Dim d As New System.IO.DirectoryInfo(Path)
            ' This check only shows a message; SecureFolder is still called afterwards.
            If d.Exists = False Then
                MsgBox("Your folder is either missing or already has been secured.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Recycle was not found.")
            End If
            SecureFolder(Trim(Path)) : End
        End If
        Unsecure() : End
    End Sub
#End Region
#Region "Folder Security..."
    Private Sub Unsecure(Optional ByVal fPath As String = Nothing) 'Folder Security Off.
        On Error GoTo A
        Dim NewName As String
        Dim sFile As String
        Dim sRoot As String
        Dim Dir As String
        Dim Path As String
        If fPath = vbNullString Then
            Path = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle"
        Else
            Path = fPath : fPath = vbNullString
        End If
        If Trim(Path) = vbNullString Then Exit Sub
        Dim d As New System.IO.DirectoryInfo(Path)
        If d.Exists Then
            MsgBox("Either the Recycle Folder does not exist or it has already been unsecured.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Unable to remove secutity.")
        End If
        ' Example: "...\Tools\Recycle" plus Ext gives Dir "Recycle.{...}". sFile is the text
        ' before ".{", which is "Recycle", and sRoot is "...\Tools\". NewName is therefore the
        ' path without the suffix.
        Path = Trim(Path) & Ext
        Dir = Mid(Path, InStrRev(Path, "\") + 1, Len(Path))
        sFile = Strings.Left(Dir, InStr(Dir, ".{") - 1)
        sRoot = Strings.Left(Path, Len(Path) - Len(Dir))
        NewName = sRoot & sFile
        Rename(Path, NewName)
        ' DoEvents lets pending window messages run after the rename and before the message box.
        Application.DoEvents()
        MsgBox("Unprotected.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Mode")
        ' From here errors are ignored, so the attribute reset is best-effort and the exit still
        ' runs.
        On Error Resume Next
        d = CObj(fso.GetFolder("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle"))
        d.Attributes = 0 'Normal
        Application.Exit() : End
A:      MsgBox("Unable to remove security. Security may already have been removed.", MsgBoxStyle.OkOnly)
        Application.Exit() : End
    End Sub
    Private Sub SecureFolder(ByVal sFolderName As String)
        Dim olRegKey As Microsoft.Win32.RegistryKey
        Dim sFilePath As String
        Dim sFile As String
        Dim sRoot As String
        sFilePath = sFolderName
        ' Example: "...\Tools\Recycle" gives sFile "Recycle" and sRoot "...\Tools\", the parent
        ' path with its trailing backslash.
        sFile = Mid(sFilePath, InStrRev(sFilePath, "\") + 1, Len(sFilePath)) 'Get Folder File Name
        sRoot = Strings.Left(sFilePath, Len(sFilePath) - Len(sFile))
        ' The comparisons are case-insensitive. A path equal to Windows, or a last segment named
        ' "desktop", goes to the refusal branch.
        If UCase(sFilePath) <> UCase(Windows) And UCase(sFile) <> UCase("desktop") Then
            ' InStr returns a position, so any nonzero value counts as True here and means the
            ' path already carries the suffix.
            If InStr(UCase(sFilePath), UCase(Ext)) Then
                MsgBox("Unable to secure the Recycler." & vbCrLf & "The folder may be protected.", MsgBoxStyle.OkOnly, "Folder Security") : Exit Sub
            Else
                Dim NewName As String = sRoot & sFile & Ext
                Dim I As Short
                ' If the rename fails, for example because files in the folder are open, control
                ' jumps to label A.
                On Error GoTo A
                Rename(sFolderName, NewName) : Application.DoEvents()
next_item:
                I = I + 1 : sFilePath = Nothing
                If Trim(sFilePath) <> vbNullString Then GoTo next_item
                MsgBox("Protected.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Mode")
            End If
        Else
            MsgBox("Your folder cannot be protected at this time." & vbCrLf & "     " & vbCrLf & "Make sure all files located in your 'Recycle' folder are closed and try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Recycler Security...")
            Application.Exit() : End
        End If
        ' The "vsfc" value under this HKCU key chooses the attribute handling. Missing or 0 sets
        ' attributes 0, and 1 sets -1. Any other value marks the suffixed folder with
        ' PathMakeSystemFolder.
        olRegKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        If olRegKey.GetValue("vsfc") = Nothing Or olRegKey.GetValue("vsfc") = 0 Then
            ' Errors from GetFolder and the attribute assignment are ignored from this point on.
            On Error Resume Next
            fldr = fso.GetFolder("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}")
            fldr.Attributes = 0 : Application.Exit() : End
        End If
        If olRegKey.GetValue("vsfc") = 1 Then
            fldr = fso.GetFolder("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}")
            fldr.Attributes = -1 : Application.Exit() : End
        End If
        ' If no branch above ended the process and the suffixed folder does not exist, execution
        ' falls through into label A and shows the failure message.
        If fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}") Then
            Dim FolderName As String = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\Recycle.{645FF040-5081-101B-9F08-00AA002F954E}"
            PathMakeSystemFolder(FolderName)
            Application.Exit() : End
        End If
A:      MsgBox("Your folder cannot be protected at this time." & vbCrLf & "     " & vbCrLf & "Make sure all files located in your 'Recycle' folder are closed and try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Recycler Security...")
        Application.Exit() : End
    End Sub
#End Region
End Class
