' Stand-in for the Windows COM class Scripting.FileSystemObject (also reached as
' IWshRuntimeLibrary.FileSystemObject), which this machine lacks. Only the members that the
' programs call, each doing its work through System.IO.
Imports System.IO

Namespace Scripting

    Public Class FileSystemObject

        Public Function FolderExists(ByVal path As String) As Boolean
            Return Directory.Exists(path)
        End Function

        Public Function FileExists(ByVal path As String) As Boolean
            Return File.Exists(path)
        End Function

        ''' <summary>
        ''' An existing folder is created again here without error, whereas
        ''' Scripting.FileSystemObject.CreateFolder raises an error for a folder that already
        ''' exists.
        ''' </summary>
        Public Function CreateFolder(ByVal path As String) As Folder
            Directory.CreateDirectory(path)
            Return New Folder(path)
        End Function

        Public Sub DeleteFolder(ByVal path As String, Optional ByVal force As Boolean = False)
            If force Then
                For Each name As String In Directory.GetFiles(path, "*", SearchOption.AllDirectories)
                    File.SetAttributes(name, FileAttributes.Normal)
                Next
            End If
            Directory.Delete(path, True)
        End Sub

        Public Sub DeleteFile(ByVal path As String, Optional ByVal force As Boolean = False)
            If force Then File.SetAttributes(path, FileAttributes.Normal)
            File.Delete(path)
        End Sub

        Public Sub MoveFolder(ByVal source As String, ByVal destination As String)
            Directory.Move(source, destination)
        End Sub

        Public Sub MoveFile(ByVal source As String, ByVal destination As String)
            File.Move(source, destination)
        End Sub

        Public Function GetParentFolderName(ByVal path As String) As String
            Return System.IO.Path.GetDirectoryName(path)
        End Function

        Public Function GetFolder(ByVal path As String) As Folder
            If Not Directory.Exists(path) Then Throw New DirectoryNotFoundException(path)
            Return New Folder(path)
        End Function

        Public Function GetDrive(ByVal drive As String) As Drive
            Return New Drive(drive)
        End Function
    End Class

    Public Class Folder
        Private ReadOnly path As String

        Public Sub New(ByVal path As String)
            Me.path = path
        End Sub

        ' Only the attributes that can be set are taken: read-only, hidden, system and archive.
        Public WriteOnly Property Attributes() As Integer
            Set(ByVal value As Integer)
                ' Write-only here, unlike the COM Folder.Attributes, which can also be read.
                File.SetAttributes(path, CType(value And &H27, FileAttributes))
            End Set
        End Property
    End Class

    Public Class Drive
        Private ReadOnly info As DriveInfo

        Public Sub New(ByVal drive As String)
            info = New DriveInfo(drive)
        End Sub

        Public ReadOnly Property IsReady() As Boolean
            Get
                Return info.IsReady
            End Get
        End Property
    End Class

End Namespace

Namespace IWshRuntimeLibrary

    Public Class FileSystemObject
        Inherits Scripting.FileSystemObject
    End Class

    Public Class FileSystemObjectClass
        Inherits FileSystemObject
    End Class

End Namespace
