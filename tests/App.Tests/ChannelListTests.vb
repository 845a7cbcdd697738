Imports System.Data
Imports System.IO
Imports System.Reflection

' The channel list on data/ (a service list with a satellite, a cable and a terrestrial transponder, two bouquets),
' through the forms' own methods from the step after ParseServiceFile, whose format checks go through StringDecoder.
Public Class ChannelListTests
    Private Shared ReadOnly Data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    Private Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "channellist-tests")

    Private Shared Sub SetField(ByVal Main As FormMain, ByVal Name As String, ByVal Value As Object)
        GetType(FormMain).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Main, Value)
    End Sub

    ' Open: the lists ParseServiceFile fills hold the file's lines; WriteChannelFile and WriteBouquetFile write the
    ' cache, which the main window then holds as LoadServiceData reads it.
    Private Shared Function OpenCache() As FormMain
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        Dim Lines As String() = File.ReadAllLines(Path.Combine(Data, "lamedb"))
        Dim Services As Integer = Array.IndexOf(Lines, "services")
        Dim Writer As New FormMain()
        SetField(Writer, "SourceType", Lines(0))
        SetField(Writer, "TransponderLines", Lines.Skip(2).Take(Services - 3).Where(Function(Line) Line <> "/").ToList())
        SetField(Writer, "ServiceLines", Lines.Skip(Services + 1).Take(Lines.Length - Services - 3).ToList())
        My.Settings.lastsourcefile = Path.Combine(Data, "lamedb")
        My.Settings.lastservicefile = Path.Combine(Work, "lamedb.xml")
        My.Settings.lastbonquetfile = Path.Combine(Work, "bougetsdata.xml")
        Writer.WriteChannelFile(My.Settings.lastservicefile)
        For Each Bouquet As String In Directory.GetFiles(Data, "userbouquet.*").OrderBy(Function(Name) Name)
            GetType(FormMain).GetMethod("ImportBouquetFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Writer, {Bouquet})
        Next
        Writer.WriteBouquetFile(My.Settings.lastbonquetfile)
        Writer.Dispose()

        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Dim Main As FormMain = My.Forms.FormMain
        If Main.Language Is Nothing Then Main.LoadLanguage(My.Settings.languagefile, StringDecoder.Decode("vŬɤͭ"), 16)
        Main.ChannelData.Reset()
        Main.BouquetData.Reset()
        Main.ChannelData.ReadXml(My.Settings.lastservicefile)
        Main.BouquetData.ReadXmlSchema(New StringReader(My.Resources.bouquetschema))
        Main.BouquetData.ReadXml(My.Settings.lastbonquetfile)
        Return Main
    End Function

    ' The tables and columns under the names LoadServices, LoadChannel, LoadBouquetFiles, FormBouquet and FormFormat read.
    <Fact>
    Public Sub OpenedListIsCachedUnderTheNamesItsReadersUse()
        Dim Main As FormMain = OpenCache()
        Assert.Equal("rbb,770,4008574976,1026,8468,1,0,ARD,1,0,0", String.Join(",", Main.ChannelData.Tables("service").Rows(2).ItemArray.Take(11)))
        Assert.Equal("eDVB services /4/", Main.ChannelData.Tables("pop").Rows(0)(2))
        Assert.Equal("userbouquet.regional.tv,1,TV", String.Join(",", Main.BouquetData.Tables("lŪɧͧѹ").Rows(1).ItemArray))
        Assert.Equal("Favourites (TV),1,0,1,769,1025,133,4294901760,Kabel 1,userbouquet.favourites.tv", String.Join(",", Main.BouquetData.Tables("-SjǮPGp").Rows(1).ItemArray))
    End Sub

    ' Save: ExportServices writes the cached list back as the file it came from; ExportBouquets each bouquet with its own channels.
    <Fact>
    Public Sub SaveWritesTheListAndEachBouquetBack()
        Dim Main As FormMain = OpenCache()
        Main.BoxType = "Gİ"
        Main.BouquetFileList.Clear()
        Main.BouquetFileList.AddRange({"userbouquet.favourites.tv", "userbouquet.regional.tv"})
        Dim Progress As New FormProgress()
        Progress.LoadLanguage()
        Progress.ExportServices(Path.Combine(Work, "bouquets.tv"))
        Progress.ExportBouquets(Path.Combine(Work, "bouquets.tv"))
        Progress.Dispose()
        Assert.Equal(File.ReadAllLines(Path.Combine(Data, "lamedb")), File.ReadAllLines(Path.Combine(Work, "lamedb")))
        Dim Favourites As String = File.ReadAllText(Path.Combine(Work, "userbouquet.favourites.tv"))
        Assert.StartsWith("#NAME Favourites (TV)", Favourites)
        Assert.True(Favourites.Contains("283D") AndAlso Favourites.Contains("301") AndAlso Not Favourites.Contains("302"))
        Assert.Contains("302", File.ReadAllText(Path.Combine(Work, "userbouquet.regional.tv")))
    End Sub

    ' Edit: ApplyChannelEdit stores the edited fields in the cache file; a ticked box as "0", as the parse step stores a set flag.
    ' It splits the reference fields at ","; the list item's tag (built by RefreshChannels) joins them with "-", a literal left as written.
    <Fact>
    Public Sub EditedChannelIsStoredWithItsFlags()
        Dim Main As FormMain = OpenCache()
        ' The channel selected without LoadChannelDetails, whose LoadChannel stops at its hidden strings; the fields it would fill set here.
        Dim View As Windows.Forms.ListView = Main.LV_Channel
        Main.LV_Channel = Nothing
        Assert.NotEqual(IntPtr.Zero, View.Handle)
        View.Items.Clear()
        View.Items.Add("Das Erste HD").Tag = "10301-12582912-1019-1-25"
        View.Items(0).Selected = True
        Main.LV_Channel = View
        SetField(Main, "S_ServiceID", "10301") : SetField(Main, "S_Provider", "ARD") : SetField(Main, "S_ServiceType", "25") : SetField(Main, "S_ServiceIndex", "0")
        Main.S_Name = "Das Erste HD" : Main.S_Reference = "1_0_19_283D_3FB_1_C00000_0_0_0"
        Main.TB_Name.Text = "Das Erste HD" : Main.TB_Provider.Text = "ARD" : Main.TB_ServiceType.Text = "25" : Main.TB_ServiceID.Text = "10301" : Main.TB_ServiceIndex.Text = "0"
        Main.CB_Keep.Checked = False : Main.CB_Hide.Checked = True : Main.PmtCheckBox.Checked = False : Main.TB_VideoPid.Text = "4096"
        Main.ApplyChannelEdit("Das Erste HD", "10301,12582912,1019,1,25")
        Dim Saved As New DataSet
        Saved.ReadXml(My.Settings.lastservicefile)
        Dim Row As DataRow = Saved.Tables("service").Rows(0)
        Assert.Equal("Das Erste HD,1,0,1,4096", String.Join(",", Row(0), Row(8), Row(9), Row(10), Row(11)))

        ' A name with an apostrophe: renamed to it, then edited under it.
        Main.TB_Name.Text = "Das Erste's HD"
        Assert.Empty(MessageBoxes.Closed(Sub() Main.ApplyChannelEdit("Das Erste HD", "10301,12582912,1019,1,25")))
        Main.CB_Hide.Checked = False
        Assert.Empty(MessageBoxes.Closed(Sub() Main.ApplyChannelEdit("Das Erste's HD", "10301,12582912,1019,1,25")))
        Saved = New DataSet
        Saved.ReadXml(My.Settings.lastservicefile)
        Row = Saved.Tables("service").Rows(0)
        Assert.Equal("Das Erste's HD,1", String.Join(",", Row(0), Row(9)))
    End Sub

    ' Open: a list that LoadServices cannot show (here its hidden column name stops it) keeps its cache, and the program goes on.
    <Fact>
    Public Sub ListThatCannotBeShownKeepsItsCache()
        Dim Main As FormMain = OpenCache()
        Main.ServiceInfo = Main.ChannelData.Copy()
        Assert.Single(MessageBoxes.Closed(Sub() Main.LoadServices()))
        Assert.True(File.Exists(My.Settings.lastservicefile))
    End Sub

    ' Open: the window that opens with the list grows to its full height, then its timer stops.
    <Fact>
    Public Sub OpenedWindowStopsGrowingAtItsFullHeight()
        My.Settings.firststart = False
        Directory.CreateDirectory(My.Settings.servicepath) ' the start's clean-up lists it
        Dim Main As FormMain = My.Forms.FormMain
        Main.Show()
        Main.Height = 75
        Main.TI_Open.Enabled = True
        Dim Until As Date = Date.Now.AddSeconds(20)
        While Main.TI_Open.Enabled AndAlso Date.Now < Until
            Windows.Forms.Application.DoEvents()
        End While
        Dim Height As Integer = Main.Height
        Main.TI_Open.Enabled = False
        Main.Close()
        Assert.Equal(475, Height)
    End Sub

    ' Save As a profile: SaveChannelListToProfile writes the list beside the opened one, then UploadProfile sends the bouquet
    ' index and the list that lie beside it (that folder's name joined with the "]" sign, as written) to the receiver's stand-in.
    <Fact>
    Public Sub SaveToProfileWritesTheListAndSendsIt()
        Dim Main As FormMain = OpenCache()
        Dim Port As String = If(Environment.GetEnvironmentVariable("RECEIVER_FTP_PORT"), "2121")
        Dim Box As String = Path.Combine(Work, "box")
        Directory.CreateDirectory(Box)
        My.Settings.lastsourcefile = Path.Combine(Box, "bouquets.tv")
        File.WriteAllText(Box & "]bouquets.tv", "#NAME Sent (TV)" & vbLf)
        File.Copy(Path.Combine(Data, "lamedb"), Box & "]lamedb", True)
        My.Settings.networkprofiles.Add("Upload,127.0.0.1," & Port & ",receiver,receiver,True,Gİ,,/etc/enigma2/,/etc/enigma2/,,/")
        Main.Profile = "Upload"
        Dim Progress As New FormProgress()
        Progress.LoadLanguage()
        MessageBoxes.Closed(Sub() Progress.SaveChannelListToProfile()) ' the upload stops at its hidden path sign after the list
        Progress.Dispose()
        Assert.True(File.Exists(Path.Combine(Box, "lamedb")))
        Dim Client As New Parsing.FtpClient With {.PassiveMode = True}
        Client.Connect(10, "127.0.0.1", CInt(Port))
        Client.Login(10, "receiver", "receiver")
        Client.Download(10, Path.Combine(Work, "sent.tv"), "/etc/enigma2/bouquets.tv")
        Client.Close(10)
        Assert.Equal("#NAME Sent (TV)" & vbLf, File.ReadAllText(Path.Combine(Work, "sent.tv")))
    End Sub

    ' A channel's picon: Add as link stores it by name and records the link, the arrow copies it to the reference, Delete removes it.
    <Fact>
    Public Sub ChannelPiconIsAddedCopiedAndDeleted()
        Dim Main As New FormMain()
        My.Settings.piconpath = Path.Combine(Work, "picons")
        Main.SymlinkData.ReadXmlSchema(New StringReader(My.Resources.symlinkschema))
        Main.SymlinkBindData.DataSource = Main.SymlinkData.Tables(0)
        Main.S_Name = "Das Erste HD"
        Main.S_Reference = "1_0_19_283D_3FB_1_C00000_0_0_0"
        Dim Png As String = Path.Combine(Path.GetTempPath(), "channellist-picon.png")
        Using Picon As New System.Drawing.Bitmap(220, 132)
            Picon.Save(Png, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        Main.ImportPicture(Png, My.Resources.TRANSPARENT, My.Resources.NAMETYPE, True)
        Main.CopyPiconToOtherKind(My.Resources.TRANSPARENT, My.Resources.NAMETYPE)
        Main.RemovePicture(Main.S_Name, My.Resources.TRANSPARENT, My.Resources.NAMETYPE)
        Dim Style As String = Path.Combine(My.Settings.piconpath, My.Resources.TRANSPARENT)
        Assert.False(File.Exists(Path.Combine(Style, My.Resources.NAMETYPE, "Das Erste HD.png")))
        Assert.True(File.Exists(Path.Combine(Style, Main.S_Reference & ".png")))
        Assert.Contains("Das Erste HD.png", File.ReadAllText(Path.Combine(My.Settings.piconpath, "symlink.xml")))
        Main.Dispose()
    End Sub

    ' Bouquet sort: FormBouquet lists the bouquets of the type it opens with (TV); Save stores the order they are put in.
    <Fact>
    Public Sub BouquetSortListsTheBouquetsOfTheTypeAndSavesTheirOrder()
        OpenCache()
        Dim Bouquet As New FormBouquet()
        Bouquet.Show()
        Assert.Equal({"Favourites (TV)", "Regional (TV)"}, Bouquet.LB_Bouquet.Items.Cast(Of String)())
        Bouquet.LB_Bouquet.Items.RemoveAt(0)
        Bouquet.LB_Bouquet.Items.Add("Favourites (TV)")
        Bouquet.B_Save.PerformClick()
        Dim Saved As New DataSet
        Saved.ReadXml(My.Settings.lastbonquetfile)
        Assert.Equal("0,1", String.Join(",", Saved.Tables("lŪɧͧѹ").Select("key = 'userbouquet.regional.tv' OR key = 'userbouquet.favourites.tv'", "key DESC").Select(Function(Row) Row("index"))))
    End Sub

    ' Format change: FormFormat stores the version chosen in the cached list; Save then writes the list in that version.
    <Fact>
    Public Sub ChosenFormatIsStoredInTheCacheAndSaved()
        OpenCache()
        Dim Format As New FormFormat()
        Format.LoadFormatOptions()
        Format.SelectCurrentFormat()
        Format.C_Format.SelectedIndex = 1
        Format.SaveServiceData()
        Format.Dispose()
        Dim Saved As New DataSet
        Saved.ReadXml(My.Settings.lastservicefile)
        Assert.Equal("Version 3.", Saved.Tables("pop").Rows(0)(2))
        Dim Progress As New FormProgress()
        Progress.LoadLanguage()
        Progress.ExportServices(Path.Combine(Work, "bouquets.tv"))
        Progress.Dispose()
        Assert.Equal("eDVB services /3/", File.ReadLines(Path.Combine(Work, "lamedb")).First())
    End Sub
End Class
