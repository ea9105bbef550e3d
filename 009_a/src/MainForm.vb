Imports System.IO

''' <summary>
''' Receives the file or folder that a Send To shortcut passes on the command line and copies it
''' into the user's tray folder.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' Set from the constructor. When False, Load copies nothing and only closes the form.
    ''' </summary>
    Private receive As Boolean
    Private selected As String

    Public Sub New(ByVal receive As Boolean, ByVal selected As String)
        MyBase.New()
        InitializeComponent()
        Me.receive = receive
        Me.selected = selected
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If receive Then
            Try
                Dim destination As String = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\" & Path.GetFileName(selected)
                ' Any existing entry with that name is refused, whether it is a file or a folder.
                ' This means an existing folder is never merged into.
                If Directory.Exists(destination) Or File.Exists(destination) Then Throw New IOException(destination & " already exists.")
                If Directory.Exists(selected) Then
                    FileIO.FileSystem.CopyDirectory(selected, destination)
                Else
                    File.Copy(selected, destination)
                End If
                MsgBox("Your selection was copied to...   " & destination, MsgBoxStyle.Information)
            Catch ex As Exception
                ' Every failure shows this same box, including a missing source, a taken name or a
                ' failed copy. The exception's own text is not shown.
                MsgBox("There was an error.", MsgBoxStyle.Exclamation, "Try Again")
            End Try
        End If
        ' Runs whether or not a copy was made, so the form never stays open.
        Close()
    End Sub

End Class
