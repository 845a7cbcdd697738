
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The start: the main window that the splash hands on to, loaded as the program loads it.
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsWithLanguageAndMenus()
        IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        IO.Directory.CreateDirectory(My.Settings.servicepath)
        My.Settings.firststart = False
        Dim Main As FormMain = My.Forms.FormMain
        Main.Show()
        Try
            Assert.Equal(Main.Language.GetString("MI_SaveAs"), Main.MI_SaveAs.Text)
            Assert.NotEmpty(Main.MI_SaveAs.Text)
            Assert.Contains(Main.MI_OpenLocal, Main.MI_Open.DropDownItems.Cast(Of Windows.Forms.ToolStripItem)())
        Finally
            Main.Close()
        End Try
    End Sub
End Class
