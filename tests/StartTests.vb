''' <summary>
''' Checks that the main window's model list holds exactly these six models, in this order.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowListsTheSixModels()
        Dim m = MainWindow()
        Dim models = OnUi(Function() m.ModelNumBox.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
        Assert.Equal({"RV-M7", "RV-M7-GX", "RV-M7-SM", "RV-M8", "RV-M7-PL", "RV-M7-PT"}, models)
    End Sub
End Class
