Public Class FolderShredder

    ''' <summary>
    ''' These fields are shared by every level of the ShredSubFolder recursion, so a nested call
    ''' overwrites them.
    ''' </summary>
    Private OneFile As String  'Stores path and name of one file from TheFiles.
    Private TheFiles() As String  'This array stores the names of all the files.
    Private SubFolder As String  'One sub folder full path.
    Private SubFolders() As String  'Array of sub folder names.

    Private Declare Function DeleteFile Lib "kernel32" Alias "DeleteFileA" (ByVal lpFileName As String) As Long

    ''' <summary>
    ''' Late-bound Scripting.FileSystemObject, used here for parent paths and existence checks.
    ''' </summary>
    Private FSO2

    Public Sub New()
        MyBase.New()
        FSO2 = CreateObject("Scripting.FileSystemObject")
    End Sub

    ''' <summary>
    ''' Exceptions end the run silently. The root is removed only if already empty, since Delete is
    ''' not recursive here.
    ''' </summary>
    Public Function ShredFolder(ByVal strFolder As String, ByVal intOverwriteNum As Integer)
        Try
            ShredSubFolder(strFolder, intOverwriteNum)
            System.Threading.Thread.Sleep(100)
            'Delete the so far empty root folder.
            If System.IO.Directory.Exists(strFolder) Then
                System.IO.Directory.Delete(strFolder)
            End If
        Catch Ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Files are overwritten, then renamed and deleted; subfolders are recursed into, then renamed
    ''' and deleted. Any failure silently stops the rest of this folder.
    ''' </summary>
    Private Function ShredSubFolder(ByVal strFolder As String, ByVal intOverwriteNum As Integer)
        Try
            TheFiles = System.IO.Directory.GetFiles(strFolder)
            System.Threading.Thread.Sleep(10)

            'Loop through every file in this folder.
            For Each OneFile In TheFiles
                'Call subroutine.
                Call ShredFile(OneFile, intOverwriteNum, False)
                System.Threading.Thread.Sleep(10)
            Next
            'Loop through every file in this folder.  The files get
            'renamed and deleted here after calling the second routine.
            For Each OneFile In TheFiles
                'Call subroutine.
                Call RenameAndDeleteFiles(OneFile)
                System.Threading.Thread.Sleep(10)
            Next

            'Store the locations of the sub folders.
            SubFolders = System.IO.Directory.GetDirectories(strFolder)
            System.Threading.Thread.Sleep(10)
            'Loop through every sub folder.
            For Each SubFolder In SubFolders
                'Do recursion.
                Call ShredSubFolder(SubFolder, intOverwriteNum)
            Next
            System.Threading.Thread.Sleep(10)
            'Store the locations of the sub folders.
            SubFolders = System.IO.Directory.GetDirectories(strFolder)
            System.Threading.Thread.Sleep(10)
            ' SubFolders was read again because the recursive calls replaced it with their own
            ' child lists.
            For Each SubFolder In SubFolders
                'Call subroutine.
                Call RenameAndDeleteFolder(SubFolder)
            Next
        Catch Ex As Exception

        End Try
    End Function

    Public Function ShredFile(ByVal strFile As String, ByVal intOverwriteNum As Integer, ByVal blnDisplayError As Boolean)
        System.Threading.Thread.Sleep(10)
        Dim FileSize As Long = 0  'Will store the size of the file.
        Dim Num As Integer = 0  'Used to loop through chars for overwrite.
        Dim FC1 As Long = 0  'Used to loop file length.
        Dim WriteChars(intOverwriteNum) As Byte  'Used to hold the bytes in the char.
        Dim WhichPass As Integer = 0  'Counter of which pass we are on.
        Try
            System.Threading.Thread.Sleep(10)
            'Make sure the file type is not read only - this also takes care of the
            'settings on the file.
            SetAttr(strFile, FileAttribute.Normal)
            'Determine the length of the file.
            FileSize = FileLen(strFile)

            ' Each byte is the first character of 1 + Num. Example: intOverwriteNum 2 gives "1",
            ' "2", "3"; Num 9 gives "1" again, from "10".
            For Num = 0 To intOverwriteNum
                WriteChars(Num) = CByte(Asc(CStr(1 + Num)))
            Next

            System.Threading.Thread.Sleep(10)
            For WhichPass = 0 To intOverwriteNum

                ' FileShare.None makes the open fail if another handle is open; the Catch then
                ' skips the remaining passes.
                Dim FS As New System.IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                FS.Seek(0, IO.SeekOrigin.Begin)
                System.Threading.Thread.Sleep(10)

                For FC1 = 0 To FileSize
                    FS.Write(WriteChars, WhichPass, 1)
                Next
                System.Threading.Thread.Sleep(10)
                FS.Flush()
                FS.Close()
                ' Lets pending window messages run between passes of a long overwrite.
                Application.DoEvents()
            Next

            System.Threading.Thread.Sleep(100)
        Catch Ex As Exception
            If blnDisplayError = True Then
                MessageBox.Show("Failed to shred file: " & strFile, "Shredder", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

    Private Sub RenameAndDeleteFolder(ByVal strFolder As String)
        Try
            'This is to get the parent path.
            Dim strPath As String = FSO2.GetParentFolderName(strFolder)
            ' Numeric names start at 10000001; each loop turn skips at most one name already taken
            ' in the parent.
            Dim NewName As Integer = 10000001

            Dim SuccessfulRename As Integer = 1  'To know when to stop.
            System.Threading.Thread.Sleep(10)

            While SuccessfulRename <> 2
                'Increase the folder name if taken.
                If FSO2.FolderExists(strPath & "\" & NewName) Then NewName = NewName + 1
                'Check to make sure this new folder name does not exist.
                If Not FSO2.FolderExists(strPath & "\" & NewName) Then

                    Rename(strFolder, strPath & "\" & NewName)
                    strFolder = strPath & "\" & NewName
                    SuccessfulRename = 2  'This will exit the loop.
                    ' Recursive delete removes anything still inside the renamed folder.
                    System.IO.Directory.Delete(strFolder, True)

                End If
            End While
        Catch Ex As Exception

        End Try
    End Sub

    Private Sub RenameAndDeleteFiles(ByVal strFile As String)
        Try
            'This is to get the parent path.
            Dim strPath As String = FSO2.GetParentFolderName(strFile)
            Dim NewName As Integer = 10000001

            Dim SuccessfulRename As Integer = 1  'To know when to stop.
            System.Threading.Thread.Sleep(10)

            While SuccessfulRename <> 2
                'Increase the file name if taken.
                If FSO2.FileExists(strPath & "\" & NewName) Then NewName = NewName + 1
                'Check to make sure this new file name does not exist.
                If Not FSO2.FileExists(strPath & "\" & NewName) Then

                    Dim st1 As String

                    Rename(strFile, strPath & "\" & NewName)
                    SuccessfulRename = 2  'This will exit the loop.

                    st1 = strPath & "\" & NewName
                    ' The API result is ignored, so a failed delete leaves the file under its
                    ' numeric name.
                    DeleteFile(st1)

                End If
            End While
        Catch Ex As Exception

        End Try
    End Sub

End Class
