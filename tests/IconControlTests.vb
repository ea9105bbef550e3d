Imports IconControl

Public Class IconControlTests

    <Fact>
    Public Sub EnableStoresZeroAndDisableStoresOne()
        NewWorkFolder()
        Install()
        Using form As New IconControl.IconControl()
            form.Show()
            Find(Of Button)(form, "Enable").PerformClick()
            ' Values are stored as strings, so the check compares against "0", not 0.
            Assert.Equal("0", Setting("icnc"))
            Find(Of Button)(form, "Disable").PerformClick()
            Assert.Equal("1", Setting("icnc"))
            ' Each button also works before the settings key is there.
            For Each button In {New With {.Name = "Enable", .Value = "0"}, New With {.Name = "Disable", .Value = "1"}}
                ' Deleting the parent key removes Settings with it. Each button must then recreate
                ' the key before storing.
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Titlebar\Tray Folder")
                Find(Of Button)(form, button.Name).PerformClick()
                Assert.Equal(button.Value, Setting("icnc"))
            Next
        End Using
    End Sub
End Class
