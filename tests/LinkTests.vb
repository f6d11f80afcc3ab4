Public Class LinkTests
    <Fact>
    Public Sub DiscoverFindsTheRadioInCommandMode()
        Dim r = ConnectToRadio("RV-M7-GX")
        Dim m = MainWindow()
        Assert.Equal("RV-M7-GX", OnUi(Function() m.ModelNumBox.Text))
        Assert.Equal("D45", OnUi(Function() m.VersionBox.Text))
        Disconnect(r)
    End Sub
End Class
