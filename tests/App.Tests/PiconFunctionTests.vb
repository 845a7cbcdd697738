Imports System.IO

' The picon functions (FormSelect ticks, FormProgress works, FormLog reports), Convert and the log window.
' The receiver's FTP stand-in serves the profile steps (stubs/receiver-ftp.sh, port RECEIVER_FTP_PORT or 2121).
Public Class PiconFunctionTests
    Implements IDisposable
    Private Shared ReadOnly Port As String = If(Environment.GetEnvironmentVariable("RECEIVER_FTP_PORT"), "2121")
    Private Const PiconName As String = "1_0_19_283D_3FB_1_C00000_0_0_0.png"
    ''' <summary>
    ''' Captured when the test class is constructed; Dispose writes it back, because each test
    ''' points the setting at its own temporary folder.
    ''' </summary>
    Private ReadOnly StoredPiconPath As String = My.Settings.piconpath

    ' The main window loaded (language, symlink list), a fresh picon folder, no box ticked.
    Public Sub New()
        ' xUnit creates a new instance for each test. So every test starts with the main window
        ' open, its own empty picon folder, and all six picon boxes unticked.
        IO.Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        IO.Directory.CreateDirectory(My.Settings.servicepath)
        My.Settings.firststart = False
        ' My.Forms.FormMain is the shared default instance, so it is only shown when it is not
        ' visible already.
        If Not My.Forms.FormMain.Visible Then My.Forms.FormMain.Show()
        ' The random middle folder keeps files left by one test out of every other test.
        My.Settings.piconpath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Picons")
        Directory.CreateDirectory(My.Settings.piconpath)
        With My.Forms.FormSelect
            For Each Box As Windows.Forms.CheckBox In { .CB_SDPiconsName, .CB_HDPiconsName, .CB_3DPiconsName, .CB_SDPiconsReference, .CB_HDPiconsReference, .CB_3DPiconsReference}
                Box.Checked = False
            Next
        End With
    End Sub

    ''' <summary>
    ''' Restores the picon path and closes the main window that the constructor opened.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        My.Settings.piconpath = StoredPiconPath
        My.Forms.FormMain.Close()
    End Sub

    ' Runs a function as FormSelect hands it on and returns the log that FormLog shows (closed again once shown).
    Private Shared Function RunFunction(ByVal SelectType As String) As String
        Dim Log As FormLog = My.Forms.FormLog
        ' Closes the log as soon as it becomes visible. The Visible check ignores the change when
        ' it hides, and BeginInvoke delays Close until the VisibleChanged event has returned.
        Dim CloseLog As EventHandler = Sub(sender, e) If Log.Visible Then Log.BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf Log.Close))
        AddHandler Log.VisibleChanged, CloseLog
        My.Forms.FormProgress.SelectType = SelectType
        ' ShowDialog blocks until FormProgress closes, after running the function named by
        ' SelectType; the log appears during that run.
        My.Forms.FormProgress.ShowDialog()
        ' Removing the handler lets later code show FormLog without it closing straight away,
        ' which LogWindowMakesTheFormsThatOpenedItVisibleAgain needs.
        RemoveHandler Log.VisibleChanged, CloseLog
        ' The text box keeps its contents after the log window has closed.
        Return Log.TB_Log.Text
    End Function

    <Fact>
    Public Sub ImportFromProfileFetchesTheReceiversPicons()
        With My.Forms.FormMain ' as the profile's menu item loads it
            ' Sets the profile fields directly, pointing them at the local FTP server on the test
            ' port with the receiver's picon folder.
            .ProfilName = "Receiver" : .HostAddress = "127.0.0.1" : .Port = Port : .UserName = "receiver" : .Password = "receiver" : .Mode = True
            .PiconPath = "/usr/share/enigma2/picon/"
        End With
        Dim NameFolder As String = Path.Combine(My.Settings.piconpath, "JŅ", "JŢɯͤ")
        Directory.CreateDirectory(NameFolder)
        My.Forms.FormSelect.CB_HDPiconsName.Checked = True
        Dim Log As String = RunFunction("TCLLogos")
        Assert.Contains("<- Receiver", Log)
        ' Accepts either the combined path or the same folders joined with literal backslashes, so
        ' the check holds with either directory separator.
        Assert.True(File.Exists(Path.Combine(NameFolder, PiconName)) OrElse File.Exists(My.Settings.piconpath & "\JŅ\JŢɯͤ\" & PiconName))
    End Sub

    <Fact>
    Public Sub CheckSymlinksReportsLinksWithoutTheirPicon()
        Directory.CreateDirectory(Path.Combine(My.Settings.piconpath, "JŅ"))
        File.WriteAllBytes(Path.Combine(My.Settings.piconpath, "JŅ", PiconName), New Byte() {1})
        ' Two links in the same style folder: one targets the picon written just above, the other
        ' targets a missing gone.png. Only the missing one may be reported, and the count reads "
        ' 1/2".
        Dim Links As DataTable = My.Forms.FormMain.SymlinkData.Tables(0)
        Links.Clear()
        For Each Target As String In {"/JŅ/" & PiconName, "/JŅ/gone.png"}
            Dim Link As DataRow = Links.NewRow()
            Link("pźɲͤ") = "" : Link("vŰɺͮѤ") = "JŅ" : Link("jŢɯͤ") = "/JŅ/link.png" : Link("qŧɧ") = Target
            Links.Rows.Add(Link)
        Next
        My.Forms.FormSelect.CB_HDPiconsReference.Checked = True
        Dim Log As String = RunFunction("ImportTCL")
        Assert.Contains("/JŅ/link.png -> /JŅ/gone.png", Log)
        Assert.DoesNotContain("-> /JŅ/" & PiconName, Log)
        Assert.Contains(" 1/2", Log)
    End Sub

    <Fact>
    Public Sub RestoreUnusedMovesPiconsBackFromTheAsideFolder()
        ' The aside folder name is the picon path with the text appended directly, not a subfolder
        ' of it. The assert below expects old.png to move to a path built from the same parts with
        ' "]" between them.
        Dim Aside As String = My.Settings.piconpath & "]JŅ31GUI_TAG]"
        Directory.CreateDirectory(Aside)
        File.WriteAllBytes(Path.Combine(Aside, "old.png"), New Byte() {1})
        My.Forms.FormSelect.CB_HDPiconsName.Checked = True
        Dim Log As String = RunFunction("ImportFTP")
        Assert.Contains("old.png", Log)
        Assert.False(File.Exists(Path.Combine(Aside, "old.png")))
        Assert.True(File.Exists(My.Settings.piconpath & "]JŅ]31GUI_TAG]/old.png"))
    End Sub

    <Fact>
    Public Sub RestoreUnusedMovesAFoldersFilesBeforeItsSubfolders()
        ' Both kinds get a file in sat and a deeper one in sat/hd, so the restore must handle the
        ' files of a folder and those of its subfolder.
        For Each Kind As String In {"31GUI_TAG", "32CAT_TAG"}
            Dim Aside As String = My.Settings.piconpath & "]JŅ" & Kind & "]"
            Directory.CreateDirectory(Path.Combine(Aside, "sat", "hd"))
            File.WriteAllBytes(Path.Combine(Aside, "sat", "one.png"), New Byte() {1})
            File.WriteAllBytes(Path.Combine(Aside, "sat", "hd", "two.png"), New Byte() {1})
        Next
        My.Forms.FormSelect.CB_HDPiconsName.Checked = True
        My.Forms.FormSelect.CB_HDPiconsReference.Checked = True
        ' Closed dismisses any message box the run shows, and Empty requires that there were none.
        Assert.Empty(MessageBoxes.Closed(Sub() RunFunction("ImportFTP")))
        For Each Kind As String In {"31GUI_TAG", "32CAT_TAG"}
            Assert.True(File.Exists(My.Settings.piconpath & "]JŅ]" & Kind & "]/sat/hd/two.png"))
        Next
    End Sub

    <Fact>
    Public Sub CheckUnusedKeepsReferencePiconsUnderAFolderNamedWithAnUnderscore()
        ' The underscore in "my_picons" is the case under test. Single over the parent folder
        ' proves the reference picon was neither deleted nor copied a second time.
        My.Settings.piconpath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "my_picons")
        Directory.CreateDirectory(Path.Combine(My.Settings.piconpath, "JŅ", "Comfirm"))
        File.WriteAllBytes(Path.Combine(My.Settings.piconpath, "JŅ", "Comfirm", PiconName), New Byte() {1})
        My.Forms.FormSelect.CB_HDPiconsReference.Checked = True
        RunFunction("ImportE1")
        Assert.Single(Directory.GetFiles(Path.GetDirectoryName(My.Settings.piconpath), PiconName, SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub ExportToProfileAsksWithTheExportButton()
        Dim Selection As FormSelect = My.Forms.FormSelect
        Selection.SelectType = "TCLBilder"
        Selection.Show()
        Try
            ' With SelectType "TCLBilder", the check button must carry the language's "Export"
            ' text. Closing in Finally keeps the shared form from staying open for later tests.
            Assert.Equal(My.Forms.FormMain.Language.GetString("Export"), Selection.B_Check.Text)
        Finally
            Selection.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ConvertReportsThePiconsAndRemovesItsTemporaryFiles()
        Dim Convert As FormConvert = My.Forms.FormConvert
        Convert.FileList.Clear()
        Convert.FileList.Add(Path.Combine(My.Settings.piconpath, "a.png"))
        Convert.Style = "JŅ" : Convert.Type = "JŢɯͤ"
        ' GetTempFileName creates both files, so the asserts below only pass if the run deletes
        ' them.
        Convert.tmpPath = Path.GetTempFileName() : Convert.pngquant = Path.GetTempFileName()
        My.Forms.FormMain.S_Name = "" : My.Forms.FormMain.S_Reference = ""
        Dim Log As String = RunFunction("TSBackup")
        ' The expected line is the language's "ApplyTitle" with "XXX" replaced by the style,
        ' followed by ": " and the type.
        Assert.Contains(My.Forms.FormMain.Language.GetString("ApplyTitle").Replace("XXX", "JŅ") & ": JŢɯͤ", Log)
        Assert.False(File.Exists(Convert.pngquant))
        Assert.False(File.Exists(Convert.tmpPath))
    End Sub

    <Fact>
    Public Sub LogWindowMakesTheFormsThatOpenedItVisibleAgain()
        ' Both forms are hidden with opacity 0, and closing the log must set each back to 1.0.
        My.Forms.FormSelect.Opacity = 0
        My.Forms.FormConvert.Opacity = 0
        My.Forms.FormLog.Show()
        My.Forms.FormLog.B_Close.PerformClick()
        Assert.Equal(1.0, My.Forms.FormSelect.Opacity)
        Assert.Equal(1.0, My.Forms.FormConvert.Opacity)
    End Sub
End Class
