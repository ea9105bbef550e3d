Imports sdOptions

Public Class OptionsTests
    ''' <summary>
    ''' Maps each check box to the registry value name it writes.
    ''' </summary>
    Private Shared ReadOnly Boxes As New Dictionary(Of String, String) From {
        {"CheckBox1", "sdrd"}, {"CheckBox2", "sdrh"}, {"CheckBox3", "sdrb"}, {"CheckBox4", "sdtf"}, {"CheckBox5", "sdch"}}

    Private Shared Function Opened() As Options
        Dim form As New Options()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub LoadShowsTheStoredValues()
        NewWorkFolder()
        ' The pairs override the installer's defaults. sdto "7" should put the slider at 7.
        Install("sdrd", "1", "sdrh", "0", "sdto", "7")
        Using form As Options = Opened()
            Assert.True(Find(Of CheckBox)(form, "CheckBox1").Checked)
            Assert.False(Find(Of CheckBox)(form, "CheckBox2").Checked)
            Assert.Equal(7, Find(Of TrackBar)(form, "OverwriteTrackBar").Value)
        End Using
        ' No settings stored yet: the slider shows the default of 1.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(SettingsKey)
        ' Setting returns Nothing for the missing sdto, and the slider falls back to 1.
        Using form As Options = Opened()
            Assert.Equal(1, Find(Of TrackBar)(form, "OverwriteTrackBar").Value)
        End Using
    End Sub

    <Fact>
    Public Sub EachBoxStoresOneWhenTickedAndRemovesItsValueWhenUnticked()
        NewWorkFolder()
        Install()
        Using form As Options = Opened()
            For Each box In Boxes
                ' Setting Checked raises the change handler as a click would. Boxes are handled
                ' one at a time, so each assertion sees only its own value.
                Find(Of CheckBox)(form, box.Key).Checked = True
                Assert.Equal("1", Setting(box.Value))
                Find(Of CheckBox)(form, box.Key).Checked = False
                ' Unticking deletes the value instead of writing "0", so Setting returns Nothing.
                Assert.Null(Setting(box.Value))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub OverwriteNumberTogglesTheSliderAndMovingItStoresSdto()
        NewWorkFolder()
        Install()
        Using form As Options = Opened()
            Dim panel As Panel = Find(Of Panel)(form, "Panel1")
            Find(Of Button)(form, "OverwriteNumberBtn").PerformClick()
            Assert.True(panel.Visible)
            Dim slider As TrackBar = Find(Of TrackBar)(form, "OverwriteTrackBar")
            slider.Value = 4
            ' Setting Value does not raise Scroll. The store happens on Scroll, so OnScroll is
            ' invoked through reflection to mimic dragging the slider.
            GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(slider, {EventArgs.Empty})
            ' Stored as the string "4".
            Assert.Equal("4", Setting("sdto"))
            ' The same button hides the panel again.
            Find(Of Button)(form, "OverwriteNumberBtn").PerformClick()
            Assert.False(panel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TheInformationButtonsEachShowTheirText()
        NewWorkFolder()
        Install()
        Dim buttons() As String = {"DocumentsBtn", "RunHistoryBtn", "RecycleBinBtn", "TemporaryFilesBtn", "CheckProcessBtn", "OverwriteNumberInformationBtn", "TheFreeBtn"}
        ' With no answers queued, each box is clicked OK and its text kept in Seen.
        Using form As Options = Opened(), answers As New Dialogs()
            For Each name As String In buttons
                Find(Of Button)(form, name).PerformClick()
            Next
            ' Seven buttons must give seven different texts, one each.
            Assert.Equal(buttons.Length, answers.Seen.Distinct().Count())
            ' Seen follows the click order, so index 0 is DocumentsBtn and index 5 is
            ' OverwriteNumberInformationBtn.
            Assert.StartsWith("The 'Recent' folder", answers.Seen(0))
            Assert.Contains("the default overwrite number has been set at 1", answers.Seen(5))
        End Using
    End Sub

    <Fact>
    Public Sub CloseEndsTheProgram()
        NewWorkFolder()
        Install()
        ' Run clicks the window named Close once it shows. A zero exit code means the program
        ' ended before Run had to kill it at its deadline.
        Dim program As Child = Run(Built("005_sdOptions/src", "sdOptions.exe"), answer:="Close")
        Assert.Contains("Secure Deletions Options", program.Titles)
        Assert.Equal(0, program.ExitCode)
    End Sub
End Class
