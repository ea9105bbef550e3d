Imports Microsoft.Win32
Module StartModule
    Public Declare Function GetLongPathName Lib "kernel32" Alias "GetLongPathNameA" (ByVal lpszShortPath As String, ByVal lpszLongPath As String, ByVal cchBuffer As Integer) As Integer
    Sub Main(ByVal args() As String)
        Dim regkey As RegistryKey
        ' Opened writable, and created at the first start, so the SetValue below can store the default.
        regkey = Registry.CurrentUser.CreateSubKey("Software\Garlarix\Tray Folder\Settings")
        If regkey.GetValue("receive") = Nothing Then regkey.SetValue("receive", "1")
        Application.EnableVisualStyles()
        Application.DoEvents()
        ' The path comes as the first command-line argument; without one there is nothing to copy.
        If args.Length = 0 Then Exit Sub
        Dim aselect As New MainForm(True, GetLongName(args(0)))
        Application.Run(aselect)
        aselect = Nothing
    End Sub
    Public Function GetLongName(ByVal sShortFileName As String) As String
        Dim pathNameLength As Integer
        Dim apiRetVal As Long
        Dim pathNameBuffer As String
        pathNameBuffer = Space(255)
        pathNameLength = Len(pathNameBuffer)
        apiRetVal = GetLongPathName(sShortFileName, pathNameBuffer, pathNameLength)
        ' A long form that does not fit returns the size it needs: ask again with that size.
        If apiRetVal > pathNameLength Then
            pathNameBuffer = Space(apiRetVal)
            apiRetVal = GetLongPathName(sShortFileName, pathNameBuffer, Len(pathNameBuffer))
        End If
        ' The API returns the number of characters written, so Left trims the space padding; a
        ' failed lookup returns zero, giving an empty string.
        GetLongName = Left(pathNameBuffer, CInt(apiRetVal))
    End Function
End Module
