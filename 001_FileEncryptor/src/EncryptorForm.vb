Imports System.IO
Imports System.Environment
Imports System.Threading
Imports Microsoft.Win32
Imports IWshRuntimeLibrary

''' <summary>
''' Single form that encrypts one chosen file into a per-user folder, decrypts ".enc" files back,
''' can overwrite and delete the plaintext original, and warns on close if decrypted files remain.
''' SourceBox drives the form: each change re-runs SetFields, which picks the mode and fills
''' DestinationBox.
''' </summary>
Public Class EncryptorForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Entry point; STAThread is needed for Windows Forms dialogs such as the open-file dialog.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New EncryptorForm)
    End Sub

    ''' <summary>
    ''' Shared by SetFields, ShredFile and CloseBtn_Click for folder and file existence checks,
    ''' creation and deletion.
    ''' </summary>
    Private fso As New FileSystemObject

    Private Sub Encrptor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetProcessesByName includes this process, so an upper bound above zero means at least
        ' two processes with this name are running; End stops the program before the form shows.
        If UBound((Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName))) > 0 Then
            MsgBox("This program is already running !", MsgBoxStyle.Critical, "Fallout[File Encryptor]")
            End
        End If
        ' Opened writable; if the key is absent the program ends with no message.
        Dim regCurrentUser As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        If regCurrentUser Is Nothing Then
            End
        End If
        ' "ins" must equal 1 to continue; a missing value defaults to 0 and so also ends the
        ' program.
        Dim value As Object = regCurrentUser.GetValue("ins", 0)
        If Not value = 1 Then
            End
        End If
        Me.Show()
        Dim NextOpacity As Single
        ' The form is shown first so there is something to fade; it fades in over about 100 steps
        ' of 0.01, and DoEvents lets it repaint between steps.
        For NextOpacity = 0 To 1 Step 0.01
            Me.Opacity = NextOpacity
            Application.DoEvents()
        Next
        Me.Enabled = True
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        FileDialog.Title = "Select Source File."
        FileDialog.Filter = "Files (*.*)|*.*"
        ' Setting SourceBox.Text already raises TextChanged, so SetFields runs twice on a pick;
        ' the second run recomputes the same destination.
        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            SourceBox.Text = FileDialog.FileName
            SetFields()
        End If
    End Sub

    Private Sub txtSource_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SourceBox.TextChanged
        SetFields()
    End Sub

    ''' <summary>
    ''' Derives mode and destination from the source path alone. On Error Resume Next means a
    ''' malformed path or a folder that cannot be created leaves later fields as they were rather
    ''' than raising.
    ''' </summary>
    Private Sub SetFields()
        On Error Resume Next
        Dim fName, iName, dirPath, ext As String
        fName = System.IO.Path.GetFileName(SourceBox.Text)
        iName = System.IO.Path.GetFileNameWithoutExtension(SourceBox.Text)
        dirPath = System.IO.Path.GetDirectoryName(SourceBox.Text)
        ext = System.IO.Path.GetExtension(SourceBox.Text)
        ' The parent folder is made first because CreateFolder makes only the last level of a
        ' path.
        If Not fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption") Then
            fso.CreateFolder("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption")
        End If

        ' Example: "report.txt.enc" gives iName "report.txt", so decryption restores the original
        ' name; "report.txt" goes the other way, to "report.txt.enc".
        If ext.ToLower = ".enc" Then
            EncryptButton.Enabled = False
            btnDecrypt.Enabled = True
            If Not fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Decrypted Files") Then
                fso.CreateFolder("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Decrypted Files")
            End If
            DestinationBox.Text = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Decrypted Files\" & iName
        Else
            ' Any other extension, including an empty SourceBox, selects encrypt mode, so clearing
            ' SourceBox re-enables EncryptButton until the caller disables it again.
            EncryptButton.Enabled = True
            btnDecrypt.Enabled = False
            If Not fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Encrypted Files") Then
                fso.CreateFolder("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Encrypted Files")
            End If
            DestinationBox.Text = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Encrypted Files\" & fName & ".enc"
        End If
    End Sub

    Private Sub btnEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncryptButton.Click
        If PasswordBox.Text.Length = 0 Then MsgBox("Please enter password.") : Exit Sub
        If SourceBox.Text.Length = 0 Then MsgBox("Click 'Browse' and choose a file to encrypt.") : Exit Sub
        ' DestinationBox, filled by SetFields and editable by the user, is the output path.
        EncryptFile(PasswordBox.Text, SourceBox.Text, DestinationBox.Text)

    End Sub

    Private Sub btnDecrypt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDecrypt.Click
        If PasswordBox.Text.Length = 0 Then MsgBox("Please enter password.") : Exit Sub
        ' There is no empty-source check here; an empty path makes FileStream throw inside
        ' Decrypt, which reports the failure.
        Decrypt(PasswordBox.Text, SourceBox.Text, DestinationBox.Text)
    End Sub

    Private Sub EncryptFile(ByVal sPassword As String, ByVal sOldFilePath As String, ByVal sNewFilePath As String)
        Dim Plain As Integer
        Dim F1 As System.IO.FileStream = Nothing, F2 As System.IO.FileStream = Nothing
        Try
            Dim Aes As New System.Security.Cryptography.RijndaelManaged
            ' Passwords under eight characters are padded with '*', and UTF-16 gives two bytes per
            ' char, so "abc" becomes "abc*****", exactly 16 bytes, a 128-bit key. Decrypt derives
            ' B the same way, which is what lets files round-trip.
            Dim B() As Byte = New System.Text.UnicodeEncoding().GetBytes(sPassword.PadRight(8, "*"))
            ' A password of more than eight characters is hashed down to the 16 bytes that key and IV take.
            If B.Length > 16 Then B = System.Security.Cryptography.SHA256.Create().ComputeHash(B) : ReDim Preserve B(15)
            F1 = New System.IO.FileStream(sOldFilePath, IO.FileMode.Open)
            ' FileMode.Create truncates any existing file at the destination.
            F2 = New System.IO.FileStream(sNewFilePath, IO.FileMode.Create)
            Dim cs As System.Security.Cryptography.CryptoStream
            ' The same 16 bytes serve as key and IV; RijndaelManaged defaults to CBC with PKCS7
            ' padding, so the output length rounds up to the next multiple of 16 bytes.
            cs = New System.Security.Cryptography.CryptoStream(F2, Aes.CreateEncryptor(B, B), System.Security.Cryptography.CryptoStreamMode.Write)
            Do
                Plain = F1.ReadByte
                If Plain = -1 Then Exit Do
                cs.WriteByte(Plain)
            Loop
            F1.Close()
            ' Closing the CryptoStream writes the final padded block into F2; closing F2 first
            ' would leave that block unwritten.
            cs.Close()
            F2.Close()
        Catch
            If F1 IsNot Nothing Then F1.Close()
            If F2 IsNot Nothing Then F2.Close()
            MsgBox("The source file could not be encrypted.", MsgBoxStyle.Critical)
            Exit Sub
        End Try
        EncryptButton.Enabled = False
        btnDecrypt.Enabled = False
        Dim ffname As String
        ffname = DestinationBox.Text
        MsgBox("Your source file was encrypted to...   " & ffname, MsgBoxStyle.Information)
        ' MsgBox returns MsgBoxResult, whose Yes and No values equal DialogResult.Yes and No, so
        ' the comparisons below work.
        Dim result As DialogResult = MsgBox("     " & vbCrLf & "Do you want to destroy and permanently remove the original file?" & vbCrLf & "     " & vbCrLf & "It will be shredded, renamed, and permanently removed." & vbCrLf & "     " & vbCrLf & "     " & vbCrLf & "note: The selected file must be closed before you click 'OK' or an error will result." & vbCrLf & "     ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            ' An intOverwriteNum of 2 means three overwrite passes in ShredFile.
            ShredFile(SourceBox.Text, 2, True)
        End If
        If result = Windows.Forms.DialogResult.No Then
            SourceBox.Text = ""
            DestinationBox.Text = ""
            PasswordBox.Text = ""
            EncryptButton.Enabled = False
            btnDecrypt.Enabled = False
            MsgBox("The original file has NOT been destroyed.", MsgBoxStyle.Information)
        End If

        ' Clearing SourceBox first re-runs SetFields, which refills DestinationBox; clearing
        ' DestinationBox afterwards undoes that, so this order matters.
        SourceBox.Text = ""
        DestinationBox.Text = ""
        PasswordBox.Text = ""
    End Sub

    Private Sub Decrypt(ByVal sPassword As String, ByVal sOldFilePath As String, ByVal sNewFilePath As String)
        Dim Decrypted As Integer
        Dim F1 As System.IO.FileStream = Nothing, F2 As System.IO.FileStream = Nothing

        Try
            Dim B() As Byte = New System.Text.UnicodeEncoding().GetBytes(sPassword.PadRight(8, "*"))
            ' A password of more than eight characters is hashed down to the 16 bytes that key and IV take.
            If B.Length > 16 Then B = System.Security.Cryptography.SHA256.Create().ComputeHash(B) : ReDim Preserve B(15)
            F1 = New System.IO.FileStream(sOldFilePath, IO.FileMode.Open)
            F2 = New System.IO.FileStream(sNewFilePath, IO.FileMode.Create)
            Dim Aes As New System.Security.Cryptography.RijndaelManaged
            Dim C As System.Security.Cryptography.CryptoStream
            ' Reading through the decryptor strips padding at the end; a password that does not
            ' match can fail that padding check and throw into the Catch.
            C = New System.Security.Cryptography.CryptoStream(F1, Aes.CreateDecryptor(B, B), System.Security.Cryptography.CryptoStreamMode.Read)
            Do
                Decrypted = C.ReadByte()
                If Decrypted = -1 Then Exit Do
                F2.WriteByte(Decrypted)
            Loop
            F2.Close()
            C.Close()
            F1.Close()
        Catch
            If F1 IsNot Nothing Then F1.Close()
            If F2 IsNot Nothing Then F2.Close()
            MsgBox("The source file could not be decrypted.", MsgBoxStyle.Critical)
            Exit Sub
        End Try

        EncryptButton.Enabled = False
        btnDecrypt.Enabled = False


        Dim ffname As String
        ' Captured before the fields are cleared, because clearing SourceBox makes SetFields
        ' overwrite DestinationBox.
        ffname = DestinationBox.Text

        SourceBox.Text = ""
        DestinationBox.Text = ""
        PasswordBox.Text = ""
        EncryptButton.Enabled = False
        btnDecrypt.Enabled = False

        MsgBox("Your source file was decrypted to...   " & ffname, MsgBoxStyle.Information)

    End Sub

    Private Sub clearbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearbtn.Click
        ' Same order as after encryption: source first, then destination, then buttons, so the
        ' side effects of SetFields are overridden.
        SourceBox.Text = ""
        DestinationBox.Text = ""
        PasswordBox.Text = ""

        EncryptButton.Enabled = False
        btnDecrypt.Enabled = False
    End Sub

    ''' <summary>
    ''' Overwrites a file intOverwriteNum + 1 times, renames it to "00000000", optionally lets the
    ''' user look at it, then deletes it. Exceptions are swallowed, with a message only when
    ''' blnDisplayError is True.
    ''' </summary>
    Public Function ShredFile(ByVal strFile As String, ByVal intOverwriteNum As Integer, Optional ByVal blnDisplayError As Boolean = False)
        System.Threading.Thread.Sleep(10)
        Dim lngSize As Long = 0, i As Integer = 0
        Dim lngI As Long = 0, abytWrite(intOverwriteNum) As Byte, intJ As Integer = 0
        Dim msgReply As DialogResult
        Try
            'Get file length
            Microsoft.VisualBasic.SetAttr(strFile, vbNormal) 'remove attribs from file
            ' The length is read once before overwriting; each pass writes this many bytes plus
            ' one, since the inner loop runs 0 To lngSize.
            lngSize = FileLen(strFile)

            For i = 0 To intOverwriteNum
                ' Asc takes the first character of the number's string form, so for i = 0 to 2 the
                ' pass bytes are "1", "2", "3", that is 49, 50, 51.
                abytWrite(i) = Asc(1 + i)
            Next

            Dim StreamWriter As IO.FileStream
            For intJ = 0 To intOverwriteNum
                ' FileShare.None makes the open fail if another program holds the file, which the
                ' user is warned about beforehand; that failure goes to the Catch.
                StreamWriter = New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                StreamWriter.Seek(0, IO.SeekOrigin.Begin)
                'Overwrite one byte at a time
                For lngI = 0 To lngSize
                    ' Writes one byte from offset intJ, so pass intJ fills the file with
                    ' abytWrite(intJ).
                    StreamWriter.Write(abytWrite, intJ, 1)
                Next
                StreamWriter.Flush()
                StreamWriter.Close()
                System.Windows.Forms.Application.DoEvents()
            Next

            System.Threading.Thread.Sleep(100)

            ' The bare name resolves against the process's current directory, both here and in
            ' Rename; deleting a leftover first keeps Rename from failing on an existing target.
            If fso.FileExists("00000000") Then
                fso.DeleteFile("00000000")
            End If

            Rename(strFile, "00000000")
            msgReply = MsgBox("     " & vbCrLf & "The original file has been shredded and renamed  to '00000000'. Do you want to inspect this file before it is removed?" & vbCrLf & "     " & vbCrLf & "     " & vbCrLf & "note: You will likely need to use 'Notepad', or some other text editor, to open the file. The file's file extension has been removed." & vbCrLf & "     ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If msgReply = Windows.Forms.DialogResult.Yes Then
                Dim strFolder As String
                strFolder = fso.GetParentFolderName(strFile)
                ' Opens Explorer on the original file's folder, then pauses a second before
                ' checking the size.
                Shell("Explorer """ & strFolder & """", 1)
                System.Threading.Thread.Sleep(1000)
                Dim fi As New System.IO.FileInfo("00000000")
                ' This holds the byte length, and kilo is whole kilobytes. Example: 51,200 bytes
                ' gives "50", and because both tests include equality, exactly 50 shows both
                ' messages.
                Dim iKilobytes As Integer = fi.Length
                Dim iMegabytes As Integer = iKilobytes \ 1024 \ 1024
                Dim kilo As String = iKilobytes \ 1024
                If (CDbl(kilo) < CDbl(50)) Or (CDbl(kilo) = CDbl(50)) Then
                    MsgBox("     " & vbCrLf & "The file named '00000000' will be removed when you click 'OK'." & vbCrLf & "     " & vbCrLf & "The size of the file '00000000' is 50 kilobytes or less. You should not have any problem if you use a text editor such as Notepad to open the file." & vbCrLf & "     " & vbCrLf & "(Left-clicklick on this message box's title bar, hold the mouse button down and drag this message box out of the way if it is restricting your view.)", MsgBoxStyle.Information)
                End If
                If (CDbl(kilo) > CDbl(50)) Or (CDbl(kilo) = CDbl(50)) Then
                    MsgBox("     " & vbCrLf & "The file named '00000000' will be removed when you click 'OK'." & vbCrLf & "     " & vbCrLf & "Warning: The size of the file '00000000' is 50 kilobytes or more. The file you have encrypted was a rather large file and a rather large overwrite file has resulted. You may experience a problem if you use a text editor such as Notepad to open the file. If you do decide to open the file anyway, if the file stops responding, simply close it to negate the problem." & vbCrLf & "     " & vbCrLf & "(Left-clicklick on this message box's title bar, hold the mouse button down and drag this message box out of the way if it is restricting your view.)", MsgBoxStyle.Information)
                End If
                ' Deletion waits until the user dismisses the size message, giving them that time
                ' to inspect the file.
                If fso.FileExists("00000000") Then
                    fso.DeleteFile("00000000")
                End If
                SourceBox.Text = ""
                DestinationBox.Text = ""
                PasswordBox.Text = ""

                EncryptButton.Enabled = False
                btnDecrypt.Enabled = False
                MsgBox("The original file has been destroyed.", MsgBoxStyle.Information)
            End If
            ' Both answers end with the file deleted and the fields cleared; only the Yes branch
            ' offers inspection.
            If msgReply = Windows.Forms.DialogResult.No Then
                If fso.FileExists("00000000") Then
                    fso.DeleteFile("00000000")
                End If
                SourceBox.Text = ""
                DestinationBox.Text = ""
                PasswordBox.Text = ""

                EncryptButton.Enabled = False
                btnDecrypt.Enabled = False
                MsgBox("The original file has been destroyed.", MsgBoxStyle.Information)
            End If

            SourceBox.Text = ""
            DestinationBox.Text = ""
            PasswordBox.Text = ""

            EncryptButton.Enabled = False
            btnDecrypt.Enabled = False

        Catch Ex As Exception
            If blnDisplayError = True Then
                MessageBox.Show("Failed to shred file: " & strFile, "Shredder", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

#Region "Warn About Decrypted Files & Exit"
    ''' <summary>
    ''' Before exit, sums the Decrypted Files folder including subfolders, and any non-zero total
    ''' triggers the warning. Opacity 0 hides the form behind the message box. The program exits
    ''' whether or not the folder exists.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Dim folderPath As String
        Dim iKilobytes As Long
        Dim iMegabytes As Integer
        Dim strKilo As String
        If fso.FolderExists("C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Decrypted Files") Then
            folderPath = "C:\Users\" & Environment.UserName & "\" & Environment.UserName & "'s Tray Folder\Tools\File Encryption\Decrypted Files"
            iKilobytes = GetFolderSize(folderPath, True)
            iMegabytes = iKilobytes \ 1024 \ 1024
            strKilo = iKilobytes \ 1024
            If iKilobytes > 0 Then
                Me.Opacity = 0
                MsgBox("There appears to be decrypted files located in the 'Decrypted Files' folder. The 'Decrypted Files' folder is located in the 'File Encryption' folder found in your Tray Folder 'Tools'." & vbCrLf & "     " & vbCrLf & "THIS IS VERY LIKELY A SECURITY RISK. You should secure these files now." & vbCrLf & "     " & vbCrLf & "     " & vbCrLf & "Note: You might want to put them in the Tray Folder 'Recycler'.", MsgBoxStyle.Exclamation, "Security Risk")
            End If
        End If
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Returns the total bytes of the files in DirPath and, when IncludeSubFolders is True, of
    ''' every subfolder by recursion. Errors are swallowed, so a folder that does not exist adds 0
    ''' and an unreadable one adds whatever was summed before the failure.
    ''' </summary>
    Public Function GetFolderSize(ByVal DirPath As String, ByVal IncludeSubFolders As Boolean) As Long
        Dim MyDir As New IO.DirectoryInfo(DirPath)
        Dim fil As IO.FileInfo
        Dim dir As IO.DirectoryInfo

        Dim Size As Long

        Try
            ' get files
            For Each fil In MyDir.GetFiles()
                Size += fil.Length
            Next

            ' IncludeSubFolders
            If IncludeSubFolders = True Then
                ' Each recursive call has its own Try, so a subfolder that fails is caught inside
                ' its call and the parent goes on summing its sibling folders.
                For Each dir In MyDir.GetDirectories()
                    ' recursive
                    Size += GetFolderSize(dir.FullName, IncludeSubFolders)
                Next
            End If
        Catch ex As Exception
        End Try

        Return Size
    End Function
#End Region

End Class
