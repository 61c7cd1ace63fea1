Imports Xunit

Public Class xPrintTests

    <Fact>
    Public Sub StartOpensTheTitledWindowWithMenusAndToolbar()
        Dim title As String = Nothing
        Dim menus As Integer, buttons As Integer
        Answering(Sub() xPrint.ModuleStart.Main(New String() {}),
                  Function(f)
                      Dim main As xPrint.Form1 = f
                      title = main.Text
                      menus = main.MenuStrip1.Items.Count
                      buttons = main.ToolStrip1.Items.Count
                      main.Close()
                      Return True
                  End Function)
        Assert.Equal("Obvodor xPrint", title)
        Assert.True(menus >= 3)
        Assert.True(buttons >= 5)
    End Sub

    <Theory>
    <InlineData("Append", "Append")>
    <InlineData("Overwrite", "Overwrite")>
    <InlineData("Cancel", "")>
    Public Sub FormSaveLeavesTheChoiceInTag(ByVal button As String, ByVal tag As String)
        Dim dialog As New xPrint.FormSave
        Answering(Sub() dialog.ShowDialog(), Function(f) Click(f, button))
        Assert.False(dialog.Visible)
        Assert.Equal(tag, dialog.Tag)
    End Sub

End Class
