Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

''' <summary>
''' Settings window whose controls read from and write to HKEY_CURRENT_USER\Software\Titlebar\Tray
''' Folder\Settings. Each checkbox maps to one named value, and the trackbar maps to sdto. Every
''' change is written as soon as it is made, with no OK or Cancel step.
''' </summary>
Public Class Options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread, so the entry point carries
    ''' STAThread.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        ' The application's lifetime is this one form; closing it through CloseBtn ends the
        ' process.
        Application.Run(New Options)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Loads each stored setting into its control and then fades the form in. The designer starts
    ''' the form at Opacity 0, so it stays invisible until the fade below runs.
    ''' </summary>
    Private Sub Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OPEN/SET/VREAD our registry settings!!!

        'SET the checkstates of the checkboxes.
        'SECURE DELETE - RECENT DOCUMENTS REGISTRY SETTING CHECK ********************************************************************
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim sdrdKey As RegistryKey, sdrd As Object
        ' CreateSubKey makes the Settings key when it is missing, so that the reads below and the
        ' handlers find it. The key is opened writable because setting Checked below can raise the
        ' handlers that write to it.
        sdrdKey = Registry.CurrentUser.CreateSubKey("Software\Titlebar\Tray Folder\Settings")
        sdrd = sdrdKey.GetValue("sdrd")
        'SDRD
        If sdrd <> Nothing Then
            ' Values are stored as the strings "1" or "0", and the comparisons below convert
            ' late-bound, so the string "1" equals 1. Any other stored value unchecks the box.
            sdrd = sdrdKey.GetValue("sdrd", False)
            'IF SDRD = True THEN sdrdCheck.Checked = True
            If sdrd = 1 Then
                ' Setting Checked raises CheckedChanged only when the state actually changes.
                ' Loading a stored "1" therefore rewrites "1", and a box that is already unchecked
                ' triggers no write.
                CheckBox1.Checked = True
            End If
            'IF SDRD = False THEN sdrdCheck.Checked = False
            If Not sdrd = 1 Then
                CheckBox1.Checked = False
            End If
        End If

        'SECURE DELETE - RUN HISTORY REGISTRY SETTING CHECK ***********************************
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim sdrhKey As RegistryKey, sdrh As Object
        sdrhKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        sdrh = sdrhKey.GetValue("sdrh")
        'SDRH
        If sdrh <> Nothing Then
            sdrh = sdrhKey.GetValue("sdrh", False)
            'IF SDRH = True THEN sdrhCheck.Checked = True
            If sdrh = 1 Then
                CheckBox2.Checked = True
            End If
            'IF SDRH = False THEN sdrhCheck.Checked = False
            If Not sdrh = 1 Then
                CheckBox2.Checked = False
            End If
        End If

        'SECURE DELETE - RECYCLE BIN REGISTRY SETTING CHECK ***********************
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim sdrbKey As RegistryKey, sdrb As Object
        sdrbKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        sdrb = sdrbKey.GetValue("sdrb")
        'SDCB
        If sdrb <> Nothing Then
            sdrb = sdrbKey.GetValue("sdrb", False)
            'IF SDCB = True THEN sdcbCheck.Checked = True
            If sdrb = 1 Then
                CheckBox3.Checked = True
            End If
            'IF SDCB = False THEN sdcbCheck.Checked = False
            If Not sdrb = 1 Then
                CheckBox3.Checked = False
            End If
        End If

        'SECURE DELETE - TEMP FOLDER REGISTRY SETTING CHECK ***********
        '-----------------------------------------------------------------------------------------------------------------------------
        Dim sdtfKey As RegistryKey, sdtf As Object
        sdtfKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        sdtf = sdtfKey.GetValue("sdtf")
        'SDTF
        If sdtf <> Nothing Then
            sdtf = sdtfKey.GetValue("sdtf", False)
            'IF SDTF = True THEN sdtfCheck.Checked = True
            If sdtf = 1 Then
                CheckBox4.Checked = True
            End If
            'IF SDTF = False THEN sdtfCheck.Checked = False
            If Not sdtf = 1 Then
                CheckBox4.Checked = False
            End If
        End If

        'SECURE DELETE - CHECK ENC/OVER REGISTRY SETTING CHECK ***********
        '-----------------------------------------------------------------------------------------------------------------------------
        'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/CHECK ENCRYPTION/OVERWRITE value into/from the registry.
        Dim sdchKey As RegistryKey, sdch As Object
        sdchKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        sdch = sdchKey.GetValue("sdch")
        'SDCH
        If sdch <> Nothing Then
            sdch = sdchKey.GetValue("sdch", False)
            'IF SDCH = True THEN chChech.Checked = True
            If sdch = 1 Then
                CheckBox5.Checked = True
            End If
            'IF SDCH = False THEN chCheck.Checked = False
            If Not sdch = 1 Then
                CheckBox5.Checked = False
            End If
        End If

        'SECURE DELETE - TRACKBAR REGISTRY SETTING CHECK ***************************************
        '-----------------------------------------------------------------------------------------------------------------------------
        'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/OVERWRITE value into/from the registry.
        Dim sdtoKey As RegistryKey, sdto As Integer
        sdtoKey = Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        ' The stored value must lie in the trackbar's range of 1 to 10 (Minimum set in the
        ' designer, Maximum left at its default of 10). A missing value reads as the default of
        ' 1. Setting Value from code does not raise Scroll, so loading never writes sdto back.
        sdto = CInt(sdtoKey.GetValue("sdto", 1))
        ' The designer sets Value to 1, so this line is what moves the slider to the stored
        ' number.
        OverwriteTrackBar.Value = sdto
        'Form FADE IN!
        Dim i As Integer
        Opacity = 0
        ' Show is called inside Load so the window is on screen while its opacity rises. DoEvents
        ' in the loop lets each step repaint before the next one.
        Show()
        ' The loop steps i through 1, 11, 21 ... 91, giving opacity 0.01 to 0.91 in ten steps.
        ' Opacity is then set to 1 so the form ends fully opaque, since the loop never reaches
        ' 100.
        For i = 1 To 100 Step 10
            Opacity = i / 100
            System.Windows.Forms.Application.DoEvents()
        Next
        ' Enabled is set True after the fade so the controls accept input once the form is fully
        ' shown.
        Opacity = 1
        Enabled = True

    End Sub

    '----------------------------------------------------------------------------
    'Find my DOCUMENTS ************************************************************************
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' A checked box stores "1"; an unchecked box removes the value entirely.
        If (CheckBox1.Checked = True) Then
            'OPEN the REGISTRY KEY
            Dim sdrdKey As Microsoft.Win32.RegistryKey
            sdrdKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                ("Software\Titlebar\Tray Folder\Settings", True)
            'PUT/READ the sdrd value into/from the registry.
            sdrdKey.SetValue("sdrd", "1")
        Else
            'OPEN the REGISTRY KEY
            Dim sdrdKey As Microsoft.Win32.RegistryKey
            sdrdKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey _
                ("Software\Titlebar\Tray Folder\Settings", True)
            'PUT/READ the sdrd value into/from the registry.
            sdrdKey.SetValue("sdrd", "0")
            ' SetValue runs first so the value is sure to exist when DeleteValue runs, because
            ' DeleteValue throws if the value is absent. An unchecked option therefore ends with
            ' no sdrd value at all, and Options_Load leaves such a box at its designer default of
            ' unchecked.
            sdrdKey.DeleteValue("sdrd")
        End If
    End Sub

    'Find my RUN HISTORY ****************************************************************
    'OPEN the REGISTRY KEY and PUT the SECURE DELETE/RUN HISTORY value into the registry.
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' A checked box stores "1"; an unchecked box removes the value entirely.
        If (CheckBox2.Checked = True) Then
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/RUN HISTORY value into/from the registry.
            Dim sdrhKey As Microsoft.Win32.RegistryKey
            sdrhKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdrhKey.SetValue("sdrh", "1")
        Else
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/RUN HISTORY value into/from the registry.
            Dim sdrhKey As Microsoft.Win32.RegistryKey
            sdrhKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdrhKey.SetValue("sdrh", "0")
            ' Same order as for sdrd: write so the value exists, then delete, leaving no sdrh
            ' value when unchecked.
            sdrhKey.DeleteValue("sdrh")
        End If
    End Sub

    'Find my RECYCLE BIN INFORMATION *****************************************************
    'OPEN the REGISTRY KEY and PUT the SECURE DELETE/RENCYCLE BIN value into the registry.
    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' A checked box stores "1"; an unchecked box removes the value entirely.
        If (CheckBox3.Checked = True) Then
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/RECYCLE BIN value into/from the registry.
            Dim sdrbKey As Microsoft.Win32.RegistryKey
            sdrbKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdrbKey.SetValue("sdrb", "1")
        Else
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/RECYCLE BIN value into/from the registry.
            Dim sdrbKey As Microsoft.Win32.RegistryKey
            sdrbKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdrbKey.SetValue("sdrb", "0")
            ' Same order as for sdrd: write so the value exists, then delete, leaving no sdrb
            ' value when unchecked.
            sdrbKey.DeleteValue("sdrb")
        End If
    End Sub

    'Find my TEMPORARY FILES ****************************************************************
    'OPEN the REGISTRY KEY and PUT the SECURE DELETE/TEMP FOLDER value into the registry.
    Private Sub CheckBox4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        ' A checked box stores "1"; an unchecked box removes the value entirely.
        If (CheckBox4.Checked = True) Then
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/TEMP FOLDER value into/from the registry.
            Dim sdtfKey As Microsoft.Win32.RegistryKey
            sdtfKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdtfKey.SetValue("sdtf", "1")
        Else
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/TEMP FOLDER value into/from the registry.
            Dim sdtfKey As Microsoft.Win32.RegistryKey
            sdtfKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdtfKey.SetValue("sdtf", "0")
            ' Same order as for sdrd: write so the value exists, then delete, leaving no sdtf
            ' value when unchecked.
            sdtfKey.DeleteValue("sdtf")
        End If
    End Sub

    'CHECK ENCRYPTION/OVERWRITE PROCESS******************************************************
    'OPEN the REGISTRY KEY and PUT the SECURE DELETE/CHECK ENCRYPTION/OVERWRITE value into the registry.
    Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        ' A checked box stores "1"; an unchecked box removes the value entirely.
        If (CheckBox5.Checked = True) Then
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/CHECK ENCRYPTION/OVERWRITE value into/from the registry.
            Dim sdchKey As Microsoft.Win32.RegistryKey
            sdchKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdchKey.SetValue("sdch", "1")
        Else
            'OPEN the REGISTRY KEY and PUT/READ the SECURE DELETE/CHECK ENCRYPTION/OVERWRITE value into/from the registry.
            Dim sdchKey As Microsoft.Win32.RegistryKey
            sdchKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
            sdchKey.SetValue("sdch", "0")
            ' Same order as for sdrd: write so the value exists, then delete, leaving no sdch
            ' value when unchecked.
            sdchKey.DeleteValue("sdch")
        End If
    End Sub

    'Information buttons

    'DOCUMENTS INFORMATION MESSAGEBOX ********************************************************************
    Private Sub DocumentsBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DocumentsBtn.Click
        ' This only shows text and changes no setting. The other information buttons behave the
        ' same way.
        MsgBox("The 'Recent' folder, located under your profile, contains shortcuts to folders, files, and programs you have opened/used recently. Selecting 'Recent Documents and Application History' will result in the pertinent registry entries being removed and the contents of your 'Recent' folder being cleared. This will be done each time you click the 'Overwrite The Secure Documents Folder' button.  The full effects of this may not be seen until after your computer has been restarted as a result of the registry needing to be refreshed. However, the contents of the 'Recent folder' are overwritten immediately." + ControlChars.CrLf + "     " + ControlChars.CrLf + "Also, the 'ApplicationHistory' folder will be overwritten. Your ApplicationHistory folder is located in the 'Local' folder under your profile, in an 'AppData' folder. The contents of the ApplicationHistory folder are overwritten immediately. The listings of the applications that are 'in use' at the time of the overwrite will not be overwritten.", MsgBoxStyle.Information)
    End Sub

    'RUN HISTORY INFORMATION MESSAGEBOX********************************************************************
    Private Sub RunHistoryBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunHistoryBtn.Click
        MsgBox("The 'Run Command', located in your Start Menu keeps, a history of your entries. Selecting 'Run history' will result in the pertinent registry entries being removed. The 'run history, as a result, will not be visible in the Run Command's drop down list. This will be done each time you click the 'Overwrite The Secure Documents Folder' button. The effects of this may not be seen until after your computer has restarted.", MsgBoxStyle.Information)
    End Sub

    'RECYCLE BIN INFORMATION MESSAGEBOX *********************************************************************
    Private Sub RecycleBinBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RecycleBinBtn.Click
        MsgBox("Selecting 'Contents of the Recycle Bin' will result in the contents of your Windows Recycle Bin being permanently/securely removed. This will be done each time you click the 'Overwrite The Secure Documents Folder' button. The results can be seen immediately." + ControlChars.CrLf + "     " + ControlChars.CrLf + "You can, if you like, use the Secure Deletions program to control your Windows Recycle Bin. The main things to keep in mind when using the Windows Recycle Bin is that its contents are visible and items deleted by emptying the Windows Recycle Bin are fairly easy to recover until they are overwitten.", MsgBoxStyle.Information)
    End Sub

    'TEMP FOLDER INFORMATION MESSAGEBOX *********************************************************************
    Private Sub TemporaryFilesBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TemporaryFilesBtn.Click
        MsgBox("Selecting 'Temporary Files' will result in the contents of your 'Temp' folder being emptied. Your Temp folder is located in the 'Local' folder under your profile, in the 'AppData' folder. Only the files that are not open, and therefore not in use, at the time the overwrite and removal procedure is carried out will be removed. The files that are in use could be progamably force deleted, but, there are many programs that rely on the Temporary Files. As a result, removing a file that is being used by a program may cause that program to malfunction. Many programs will not remove their Temporary Files eventhough the files are no longer needed and destined to become clutter and a security risk resulting from loose information. These loose files are the ones that are removed.", MsgBoxStyle.Information)
    End Sub

    'CHECK ENCRYPTION/OVERWRITE PROCESS INFORMATION MESSAGEBOX*****************************************************************************
    Private Sub CheckProcessBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckProcessBtn.Click
        MsgBox("Selecting 'Check the encryption and overwrite process.' will result in the user being given several opportunities to check the encryption and overwrite procedures while these processes are being carried out. It is recommended that this is done periodically. If any problems are spotted that represent a security risk it is suggested that the Tray Folder program be reinstalled." + ControlChars.CrLf + "     " + ControlChars.CrLf + "It is highly recommended that you SET THE 'Overwrite Number' TO 1 while doing an encryption and overwrite process check." + ControlChars.CrLf + "     " + ControlChars.CrLf + "Note: It would be best to use a folder that contains several small files, text files preferably, and also contains one, or two, subfolders that contain several small files. However, you can check the process using any file or folder. But, if the folder used during a 'process check' contains a large number of files and subfolders it will result in confusion, and, very large file is likely to result in an error when opened after being encrypted. The files and/or folders WILL be permanently removed.", MsgBoxStyle.Information)
    End Sub

    'OVERWRITE NUMBER INFORMATION ***********************************************************************************************************
    Private Sub OverwriteNumberInformationBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OverwriteNumberInformationBtn.Click
        MsgBox("Clicking on the button, 'Overwrite Number', will result in the user being given the opportunity to set the number of times items are overwritten. This is done by use of a slider control with a range of 1 to 10. Each time an item is overwitten it will be encrypted, at least twice, using two different methods of encryption and sent through the encryption/overwrite process twice. If the encyption method used is worth using, after an item has been encrypted once it is rather pointless to encrypt the item again. As a result, the default overwrite number has been set at 1.", MsgBoxStyle.Information)
    End Sub

    'Overwrite Number BUTTON ******************************************************************************
    Private Sub OverwriteNumberBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OverwriteNumberBtn.Click
        ' Panel1 starts hidden in the designer and sits over the Temporary Files and check-process
        ' rows (y 144 to 216). Showing it covers those boxes until this button hides it again.
        If (Panel1.Visible = False) Then
            Panel1.Visible = True
        ElseIf (Panel1.Visible = True) Then
            Panel1.Visible = False
        End If
    End Sub

    'Overwite Number Slider Control **************************************************************************
    Private Sub OverwriteTrackBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles OverwriteTrackBar.Scroll
        ' Scroll fires only on user movement of the slider, so each move writes the new overwrite
        ' number straight to the registry with no separate save step.
        Dim sdto As Integer
        sdto = OverwriteTrackBar.Value
        Dim sdtoKey As Microsoft.Win32.RegistryKey
        'OPEN the REGISTRY KEY
        sdtoKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Titlebar\Tray Folder\Settings", True)
        ' Only the values 1 to 10 are written, each as a string, and the trackbar range keeps the
        ' value inside that set. Any other value would write nothing and leave the old sdto in
        ' place.
        If (sdto = 1) Then
            sdtoKey.SetValue("sdto", "1")
        End If
        If (sdto = 2) Then
            sdtoKey.SetValue("sdto", "2")
        End If
        If (sdto = 3) Then
            sdtoKey.SetValue("sdto", "3")
        End If
        If (sdto = 4) Then
            sdtoKey.SetValue("sdto", "4")
        End If
        If (sdto = 5) Then
            sdtoKey.SetValue("sdto", "5")
        End If
        If (sdto = 6) Then
            sdtoKey.SetValue("sdto", "6")
        End If
        If (sdto = 7) Then
            sdtoKey.SetValue("sdto", "7")
        End If
        If (sdto = 8) Then
            sdtoKey.SetValue("sdto", "8")
        End If
        If (sdto = 9) Then
            sdtoKey.SetValue("sdto", "9")
        End If
        If (sdto = 10) Then
            sdtoKey.SetValue("sdto", "10")
        End If
    End Sub

    'The Free Button ********************************************************************************************
    Private Sub TheFreeBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TheFreeBtn.Click
        ' The blank lines at the start push the text down inside the message box. The steps are
        ' only shown, and nothing is cleared here.
        MsgBox("     " + ControlChars.CrLf + "     " + ControlChars.CrLf + "     " + ControlChars.CrLf + "The following information concerns a free, quick, and easy way of increasing your security level on your computer. Doing the following will... clear the Recent documents history, Run, Open/Save box MRU and Typed URLs." + ControlChars.CrLf + "     " + ControlChars.CrLf + "To clear the recent documents history, the entries under Start-RUN dialog, Open/Save as (Common Dialog) boxes dropdown file lists and the typed URLs in the Internet Explorer Address bar:" + ControlChars.CrLf + "     " + ControlChars.CrLf + "     " + ControlChars.CrLf + "If you use the XP/Vista style Start Menu:" + ControlChars.CrLf + "     " + ControlChars.CrLf + "1. Right-click the Taskbar, click on Properties, and select the Start Menu tab." + ControlChars.CrLf + "2. Click the 'Customize' button then locate and click the 'Clear List' button." + ControlChars.CrLf + "     " + ControlChars.CrLf + "     " + ControlChars.CrLf + "If you are using the Classic Start Menu:" + ControlChars.CrLf + "     " + ControlChars.CrLf + "1. Right-click the Taskbar, click on Properties and select the Start Menu tab." + ControlChars.CrLf + "2. Click the Customize button then locate and click the 'Clear' button." + ControlChars.CrLf + "     " + ControlChars.CrLf + "     " + ControlChars.CrLf + "Click OK and close the Properties dialog." + ControlChars.CrLf + "     " + ControlChars.CrLf + "     " + ControlChars.CrLf + "Note: The above actions will not securely delete the removed items. However, the mentioned items can be cleared in seconds by doing the above. The items removed will be overwritten the next time you overwrite the unused portion of the disk." + ControlChars.CrLf + "     " + ControlChars.CrLf + "Do an internet search to find any of the freeware programs listed below:" + ControlChars.CrLf + "'IE Privacy Keeper' is a very good freeware security tool for internet security and system files such as 'Recent File Lists'." + ControlChars.CrLf + "'FreeUndelete' is a good freeware undelete tool." + ControlChars.CrLf + "'avast! Home Edition' is free virus protection software by ALWIL Software." + ControlChars.CrLf + "     " + ControlChars.CrLf + "Sysinternals has a variety of freeware tools available online. Most of them are small utilities. One of the most popular of these small utilities is a secure delete utility named 'sdelete'. Sysinternals has been purchased by Microsoft.", MsgBoxStyle.Information)
    End Sub

    'CLOSE*********************************************************************************************
    Private Sub CloseBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Dim i As Integer
        ' The loop steps i through 100, 90 ... 10, giving opacity 1.0 to 0.1. With no DoEvents in
        ' it, the steps may not repaint before the exit.
        For i = 100 To 1 Step -10
            Opacity = i / 100
        Next
        Opacity = 0 ' 0 = 100% Transparent
        ' Application.Exit closes the message loop, and the End statement that follows stops the
        ' process at once, so nothing after this point runs.
        Application.Exit()
        End
    End Sub

End Class
