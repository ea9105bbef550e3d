Imports IconControl

Public Class IconControlTests

    <Fact>
    Public Sub EnableStoresZeroAndDisableStoresOne()
        NewWorkFolder()
        Install()
        Using form As New IconControl.IconControl()
            form.Show()
            Find(Of Button)(form, "Enable").PerformClick()
            Assert.Equal("0", Setting("icnc"))
            Find(Of Button)(form, "Disable").PerformClick()
            Assert.Equal("1", Setting("icnc"))
        End Using
    End Sub
End Class
