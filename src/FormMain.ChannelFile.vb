Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Resources
Imports System.Security.Cryptography
Imports System.Reflection

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The T_ fields hold the transponder that ImportTransponder just parsed, and WriteChannelFile
    ''' reads them straight after. A field not set for the current type keeps the value from an
    ''' earlier transponder.
    ''' </summary>
    Dim T_TransponderType As String
    Dim T_Namespace As String
    Dim T_TransponderID As String
    Dim T_NetworkID As String
    Dim T_Frequency As String
    Dim T_Modulation As String
    Dim T_Symbolrate As String
    Dim T_Inversion As String
    Dim T_Fec As String
    Dim T_Flags As String
    Dim T_Polarisation As String
    Dim T_OrbitalPosition As String
    Dim T_System As String
    Dim T_Rolloff As String
    Dim T_Pilot As String
    Dim T_DVBS2 As Boolean
    Dim T_Bandwidth As String
    Dim T_CodeRateHP As String
    Dim T_CodeRateLP As String
    Dim T_TransmissionMode As String
    Dim T_GuardInterval As String
    Dim T_Hierarchy As String
    Dim T_Other As String
    ''' <summary>
    ''' ImportService and ImportServiceFlags fill the S_ fields for each service line.
    ''' ApplyChannelEdit treats S_ServiceID, S_ServiceType, S_ServiceIndex and S_Provider as the
    ''' values from before an edit.
    ''' </summary>
    Dim S_ServiceID As String
    Dim S_Namespace As String
    Dim S_TransponderID As String
    Dim S_NetworkID As String
    Dim S_ServiceType As String
    Dim S_ServiceIndex As String
    Dim S_Provider As String
    ''' <summary>
    ''' PID values from the service flags line; each is -1 when the line has no entry for that slot.
    ''' </summary>
    Public P_Video As Integer
    Public P_Audio As Integer
    Public P_Teletext As Integer
    Public P_PCR As Integer
    Public P_AC3 As Integer
    Public P_Bitstream As Integer
    Public P_PCMDelay As Integer
    ''' <summary>
    ''' Flags are stored inverted: 0 when the bit is set and 1 when it is clear. F_Other keeps the
    ''' remaining bits.
    ''' </summary>
    Public F_Keep As Integer
    Public F_Hide As Integer
    Public F_PMT As Integer
    Public F_Other As String
    ''' <summary>
    ''' ImportBouquetFile appends to both lists across all bouquet files, WriteBouquetFile reads
    ''' them, and OpenServiceFile clears them first.
    ''' </summary>
    Dim BouquetChannelLines As New List(Of String)
    Dim BouquetIndexLines As New List(Of String)
    ''' <summary>
    ''' ImportBouquetChannel fills the B_ fields and ImportBouquetIndex fills the BI_ fields, each
    ''' just before WriteBouquetFile writes the element that reads them.
    ''' </summary>
    Dim B_Name As String
    Dim B_ServiceIndex As String
    Dim B_Flags As String
    Dim B_ServiceType As String
    Dim B_ServiceID As String
    Dim B_TransponderID As String
    Dim B_NetworkID As String
    Dim B_Namespace As String
    Dim B_ChannelName As String
    Dim B_FileName As String
    Dim BI_FileName As String
    Dim BI_Path As String
    ''' <summary>
    ''' ChannelData is the copy that edits write to and save. ServiceData and ServiceInfo are
    ''' case-sensitive copies taken after loading, and ServiceData is recopied after each save.
    ''' </summary>
    Public ChannelData As New DataSet
    Public ServiceData As New DataSet
    Public BouquetData As New DataSet
    Public ServiceInfo As New DataSet
    Dim LineNumber As Integer
    Dim Save As String
    ''' <summary>
    ''' TVIndex and RadioIndex number TV and radio bouquets separately and restart at 0 on every
    ''' WriteBouquetFile call.
    ''' </summary>
    Dim TVIndex As Integer
    Dim RadioIndex As Integer

    ''' <summary>
    ''' Turns TransponderLines and ServiceLines into the cached XML: a "push" root with a "pop"
    ''' header, then one element per transponder and one "service" element per service. Each record
    ''' is parsed into the shared T_, S_, F_ and P_ fields just before it is written. On any failure
    ''' the partial file is deleted and the application exits.
    ''' </summary>
    Public Sub WriteChannelFile(ByVal myfile As String)
        Dim S_XMLWriter As XmlTextWriter = Nothing
        Try
            S_XMLWriter = New XmlTextWriter(myfile, System.Text.Encoding.UTF8)
            S_XMLWriter.WriteStartDocument()
            S_XMLWriter.WriteStartElement("push")
            S_XMLWriter.WriteStartElement("pop")
            S_XMLWriter.WriteAttributeString("filename", myfile)
            ' The header records the target file name, ComputeFileMd5 of the last source file, the
            ' source type and the current time.
            S_XMLWriter.WriteAttributeString("oldsource", ComputeFileMd5(My.Settings.lastsourcefile))
            S_XMLWriter.WriteAttributeString("sourcetype", SourceType)
            S_XMLWriter.WriteAttributeString("createtime", Date.Now)
            S_XMLWriter.WriteEndElement()
            ' Transponders take two lines each. The even line and the next are joined with ";" so
            ' ImportTransponder can split the network id from the type letter. An odd count leaves
            ' the last line unpaired and unwritten.
            For i = 0 To TransponderLines.Count - 1
                If i Mod 2 = 0 AndAlso i < TransponderLines.Count - 1 Then
                    ImportTransponder((TransponderLines(i) & ";" & TransponderLines(i + 1)).Split(":"))
                    Select Case T_TransponderType
                        Case "s"
                            S_XMLWriter.WriteStartElement("sat")
                            S_XMLWriter.WriteAttributeString("sourcetype", T_TransponderType)
                            S_XMLWriter.WriteAttributeString("namespace", T_Namespace.ToUpper)
                            S_XMLWriter.WriteAttributeString("transponder_id", T_TransponderID.ToUpper)
                            S_XMLWriter.WriteAttributeString("network_id", T_NetworkID.ToUpper)
                            S_XMLWriter.WriteAttributeString("frequency", T_Frequency)
                            S_XMLWriter.WriteAttributeString("symbols_rate", T_Symbolrate)
                            S_XMLWriter.WriteAttributeString("polarisation", T_Polarisation)
                            S_XMLWriter.WriteAttributeString("fec", T_Fec)
                            S_XMLWriter.WriteAttributeString("orbital_position", T_OrbitalPosition)
                            S_XMLWriter.WriteAttributeString("inversion", T_Inversion)
                            S_XMLWriter.WriteAttributeString("flags", T_Flags)
                            ' dvbs2 is "0" when the four extra fields were present and "1"
                            ' otherwise, the same 0-for-set form as the service flags.
                            If T_DVBS2 = True Then
                                S_XMLWriter.WriteAttributeString("dvbs2", "0")
                                S_XMLWriter.WriteAttributeString("system", T_System)
                                S_XMLWriter.WriteAttributeString("modulation", T_Modulation)
                                S_XMLWriter.WriteAttributeString("rolloff", T_Rolloff)
                                S_XMLWriter.WriteAttributeString("pilot", T_Pilot)
                            Else
                                S_XMLWriter.WriteAttributeString("dvbs2", "1")
                            End If
                            S_XMLWriter.WriteEndElement()
                        Case "c"
                            S_XMLWriter.WriteStartElement("cab")
                            S_XMLWriter.WriteAttributeString("sourcetype", T_TransponderType)
                            S_XMLWriter.WriteAttributeString("namespace", T_Namespace.ToUpper)
                            S_XMLWriter.WriteAttributeString("transponder_id", T_TransponderID.ToUpper)
                            S_XMLWriter.WriteAttributeString("network_id", T_NetworkID.ToUpper)
                            S_XMLWriter.WriteAttributeString("frequency", T_Frequency)
                            S_XMLWriter.WriteAttributeString("symbols_rate", T_Symbolrate)
                            S_XMLWriter.WriteAttributeString("inversion", T_Inversion)
                            S_XMLWriter.WriteAttributeString("modulation", T_Modulation)
                            S_XMLWriter.WriteAttributeString("fec", T_Fec)
                            S_XMLWriter.WriteAttributeString("flags", T_Flags)
                            S_XMLWriter.WriteEndElement()
                        Case "t"
                            S_XMLWriter.WriteStartElement("ter")
                            S_XMLWriter.WriteAttributeString("sourcetype", T_TransponderType)
                            S_XMLWriter.WriteAttributeString("namespace", T_Namespace.ToUpper)
                            S_XMLWriter.WriteAttributeString("transponder_id", T_TransponderID.ToUpper)
                            S_XMLWriter.WriteAttributeString("network_id", T_NetworkID.ToUpper)
                            S_XMLWriter.WriteAttributeString("frequency", T_Frequency)
                            S_XMLWriter.WriteAttributeString("bandwidth", T_Bandwidth)
                            S_XMLWriter.WriteAttributeString("code_rate_hp", T_CodeRateHP)
                            S_XMLWriter.WriteAttributeString("code_rate_lp", T_CodeRateLP)
                            S_XMLWriter.WriteAttributeString("modulation", T_Modulation)
                            S_XMLWriter.WriteAttributeString("transmission_mode", T_TransmissionMode)
                            S_XMLWriter.WriteAttributeString("guard_interval", T_GuardInterval)
                            S_XMLWriter.WriteAttributeString("hierarchy", T_Hierarchy)
                            S_XMLWriter.WriteAttributeString("inversion", T_Inversion)
                            S_XMLWriter.WriteAttributeString("flags", T_Flags)
                            S_XMLWriter.WriteEndElement()
                    End Select
                End If
            Next
            ' Services take three lines: the reference, the name written as key, and a comma list
            ' of provider, flag and PID entries. A count not divisible by three puts
            ' ServiceLines(i + 1) or (i + 2) out of range, which ends in the catch block.
            For i = 0 To ServiceLines.Count - 1
                If i Mod 3 = 0 Then
                    If ServiceLines(i + 1).Contains("&") Then
                        ServiceLines(i + 1) = ServiceLines(i + 1)
                    End If
                    S_XMLWriter.WriteStartElement("service")
                    S_XMLWriter.WriteAttributeString("key", ServiceLines(i + 1))
                    ' The key is written before ImportService runs. ImportServiceFlags must run
                    ' before provider, flags and PIDs are written, because it resets and fills
                    ' those fields.
                    ImportService(ServiceLines(i).Split(":"))
                    S_XMLWriter.WriteAttributeString("service_id", S_ServiceID.ToUpper)
                    S_XMLWriter.WriteAttributeString("namespace", S_Namespace.ToUpper)
                    S_XMLWriter.WriteAttributeString("transponder_id", S_TransponderID.ToUpper)
                    S_XMLWriter.WriteAttributeString("network_id", S_NetworkID.ToUpper)
                    S_XMLWriter.WriteAttributeString("service_type", S_ServiceType)
                    S_XMLWriter.WriteAttributeString("service_index", S_ServiceIndex)
                    ImportServiceFlags(ServiceLines(i + 2).Split(","))
                    S_XMLWriter.WriteAttributeString("provider", S_Provider)
                    S_XMLWriter.WriteAttributeString("keep", F_Keep)
                    S_XMLWriter.WriteAttributeString("hide", F_Hide)
                    S_XMLWriter.WriteAttributeString("pmt", F_PMT)
                    ' PID attributes take the integers' text, so an absent PID is written as -1.
                    S_XMLWriter.WriteAttributeString("video", P_Video)
                    S_XMLWriter.WriteAttributeString("audio", P_Audio)
                    S_XMLWriter.WriteAttributeString("teletext", P_Teletext)
                    S_XMLWriter.WriteAttributeString("pcr", P_PCR)
                    S_XMLWriter.WriteAttributeString("ac3", P_AC3)
                    S_XMLWriter.WriteAttributeString("bitstream", P_Bitstream)
                    S_XMLWriter.WriteAttributeString("pcmdelay", P_PCMDelay)
                    S_XMLWriter.WriteAttributeString("otherflags", F_Other)
                    S_XMLWriter.WriteEndElement()
                End If
            Next
            S_XMLWriter.WriteEndElement()
            S_XMLWriter.Close()
        Catch ex As Exception
            WriteErrorLog("Error: ", ex.ToString)
            MsgBox(Language.GetString("channelerror"), MsgBoxStyle.Critical, Language.GetString("error"))
            If S_XMLWriter IsNot Nothing Then S_XMLWriter.Close()
            File.Delete(myfile)
            Environment.Exit(0)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the bouquet XML from BouquetIndexLines and BouquetChannelLines. It writes an optional
    ''' "bouquet" element with the path of the first reference, then one element per index line
    ''' numbered per TV or radio, then one element per channel line. On failure the partial file is
    ''' deleted and the application exits.
    ''' </summary>
    Public Sub WriteBouquetFile(ByVal myfile As String)
        Dim B_XMLWriter As XmlTextWriter = Nothing
        Try
            TVIndex = 0
            RadioIndex = 0
            B_XMLWriter = New XmlTextWriter(myfile, System.Text.Encoding.UTF8)
            B_XMLWriter.WriteStartDocument()
            B_XMLWriter.WriteStartElement("push")
            ' The empty first branch only keeps an empty list from being indexed. A path is
            ' written only when the first index line is a reference, which ImportBouquetFile marks
            ' with a trailing ";".
            If BouquetIndexLines.Count <= 0 Then
            ElseIf BouquetIndexLines(0).Contains(";") Then
                ImportBouquetIndex(BouquetIndexLines(0).Split(":"))
                B_XMLWriter.WriteStartElement("bouquet")
                B_XMLWriter.WriteAttributeString("path", BI_Path)
                B_XMLWriter.WriteEndElement()
            End If
            For i = 0 To BouquetIndexLines.Count - 1
                ' Lines containing ";" are bouquet references and are parsed for their file name.
                ' Other lines are bare file names inserted by ImportBouquetFile and are used
                ' unchanged.
                If BouquetIndexLines(i).Contains(";") Then
                    ImportBouquetIndex(BouquetIndexLines(i).Split(":"))
                Else
                    BI_FileName = BouquetIndexLines(i)
                End If
                ' EncodeLocalName escapes any characters not allowed in an XML name, so the string
                ' can serve as the element name. The channel elements below are named the same
                ' way.
                B_XMLWriter.WriteStartElement(XmlConvert.EncodeLocalName("lŪɧͧѹ"))
                B_XMLWriter.WriteAttributeString("key", BI_FileName)
                ' TV and radio lines are numbered separately: userbouquet.a, userbouquet.b and
                ' radiobouquet.c get indexes 0, 1 and 0. A line matching neither gets no index or
                ' sourcetype.
                If BouquetIndexLines(i).Contains("userbouquet") = True Then
                    B_XMLWriter.WriteAttributeString("index", TVIndex)
                    B_XMLWriter.WriteAttributeString("sourcetype", "TV")
                    TVIndex = TVIndex + 1
                ElseIf BouquetIndexLines(i).Contains("radiobouquet") = True Then
                    B_XMLWriter.WriteAttributeString("index", RadioIndex)
                    B_XMLWriter.WriteAttributeString("sourcetype", "Radio")
                    RadioIndex = RadioIndex + 1
                End If
                B_XMLWriter.WriteEndElement()
            Next
            For i = 0 To BouquetChannelLines.Count - 1
                ' Each channel line splits on ":" into bouquet name, file name and the service
                ' reference fields.
                ImportBouquetChannel(BouquetChannelLines(i).Split(":"))
                B_XMLWriter.WriteStartElement(XmlConvert.EncodeLocalName("-SjǮPGp"))
                B_XMLWriter.WriteAttributeString("key", B_Name)
                B_XMLWriter.WriteAttributeString("path", B_ServiceIndex)
                B_XMLWriter.WriteAttributeString("flags", B_Flags)
                B_XMLWriter.WriteAttributeString("type", B_ServiceType)
                B_XMLWriter.WriteAttributeString("sid", B_ServiceID.ToUpper)
                B_XMLWriter.WriteAttributeString("tsid", B_TransponderID.ToUpper)
                B_XMLWriter.WriteAttributeString("onid", B_NetworkID.ToUpper)
                B_XMLWriter.WriteAttributeString("namespace", B_Namespace.ToUpper)
                B_XMLWriter.WriteAttributeString("name", B_ChannelName)
                B_XMLWriter.WriteAttributeString("filename", B_FileName)
                B_XMLWriter.WriteEndElement()
            Next
            B_XMLWriter.WriteEndElement()
            B_XMLWriter.Close()
        Catch ex As Exception
            WriteErrorLog("Error: ", ex.ToString)
            MsgBox(Language.GetString("bouquetserror"), MsgBoxStyle.Critical, Language.GetString("error"))
            If B_XMLWriter IsNot Nothing Then B_XMLWriter.Close()
            File.Delete(myfile)
            Environment.Exit(0)
        End Try
    End Sub

    ''' <summary>
    ''' The two transponder lines arrive split on ":". They are rejoined, tabs are dropped and
    ''' spaces become ":". For example, "1:2:3" and a tab then "s 4:5:6:7:8:9:10" become the fields
    ''' 1, 2, "3;s", 4 to 10. Field 2 therefore carries the network id before ";" and the type
    ''' letter after it. The letter decides which later fields apply; any other letter sets only the
    ''' common fields.
    ''' </summary>
    Private Sub ImportTransponder(ByVal parts() As String)
        Dim Fields() As String = String.Join(":", parts).Replace(vbTab, "").Replace(" ", ":").Split(":"c)
        T_Namespace = HexToLong(Fields(0))
        T_TransponderID = HexToLong(Fields(1))
        T_NetworkID = HexToLong(Fields(2).Split(";"c)(0))
        T_TransponderType = Fields(2).Split(";"c)(1)
        T_Frequency = Fields(3)
        Select Case T_TransponderType
            Case "s"
                T_Symbolrate = Fields(4)
                T_Polarisation = Fields(5)
                T_Fec = Fields(6)
                T_OrbitalPosition = Fields(7)
                T_Inversion = Fields(8)
                T_Flags = Fields(9)
                ' Satellite lines with at least 14 fields carry system, modulation, roll-off and
                ' pilot; shorter lines leave those fields untouched.
                T_DVBS2 = Fields.Length > 13
                If T_DVBS2 = True Then
                    T_System = Fields(10)
                    T_Modulation = Fields(11)
                    T_Rolloff = Fields(12)
                    T_Pilot = Fields(13)
                End If
            Case "c"
                T_Symbolrate = Fields(4)
                T_Inversion = Fields(5)
                T_Modulation = Fields(6)
                T_Fec = Fields(7)
                ' Cable and terrestrial flags default to "0" when the line stops before them.
                T_Flags = If(Fields.Length > 8, Fields(8), "0")
            Case "t"
                T_Bandwidth = Fields(4)
                T_CodeRateHP = Fields(5)
                T_CodeRateLP = Fields(6)
                T_Modulation = Fields(7)
                T_TransmissionMode = Fields(8)
                T_GuardInterval = Fields(9)
                T_Hierarchy = Fields(10)
                T_Inversion = Fields(11)
                T_Flags = If(Fields.Length > 12, Fields(12), "0")
        End Select
    End Sub

    ''' <summary>
    ''' The first four reference fields go through HexToLong; the service type and index stay as the
    ''' given text.
    ''' </summary>
    Private Sub ImportService(ByVal parts() As String)
        S_ServiceID = HexToLong(parts(0))
        S_Namespace = HexToLong(parts(1))
        S_TransponderID = HexToLong(parts(2))
        S_NetworkID = HexToLong(parts(3))
        S_ServiceType = parts(4)
        S_ServiceIndex = parts(5)
    End Sub

    ''' <summary>
    ''' Parses the comma-separated entries that follow a service name: "p:" gives the provider, "f:"
    ''' the flag word, and "c:" a two-character slot followed by a PID value. Provider and PIDs are
    ''' reset first so nothing carries over from the previous service, and slots other than those
    ''' listed are ignored. With a flag word of 5, F_Keep is 0, F_Hide 1 and F_PMT 0. F_Other is
    ''' LongToHex of 0, since the low three bits are masked off.
    ''' </summary>
    Private Sub ImportServiceFlags(ByVal parts() As String)
        Dim Flags As Integer = 0
        S_Provider = ""
        P_Video = -1 : P_Audio = -1 : P_Teletext = -1 : P_PCR = -1 : P_AC3 = -1 : P_Bitstream = -1 : P_PCMDelay = -1
        For Each Part As String In parts
            If Part.StartsWith("p:") Then S_Provider = Part.Substring(2)
            If Part.StartsWith("f:") Then Flags = HexToLong(Part.Substring(2))
            If Part.StartsWith("c:") Then
                Select Case Part.Substring(2, 2)
                    Case "00" : P_Video = HexToLong(Part.Substring(4))
                    Case "01" : P_Audio = HexToLong(Part.Substring(4))
                    Case "02" : P_Teletext = HexToLong(Part.Substring(4))
                    Case "03" : P_PCR = HexToLong(Part.Substring(4))
                    Case "04" : P_AC3 = HexToLong(Part.Substring(4))
                    Case "07" : P_Bitstream = HexToLong(Part.Substring(4))
                    Case "08" : P_PCMDelay = HexToLong(Part.Substring(4))
                End Select
            End If
        Next
        F_Keep = If((Flags And 1) <> 0, 0, 1)
        F_Hide = If((Flags And 2) <> 0, 0, 1)
        F_PMT = If((Flags And 4) <> 0, 0, 1)
        F_Other = LongToHex(Flags And Not 7)
    End Sub

    Private Sub ImportBouquetIndex(ByVal parts() As String)
        ' Uses the eleventh field, trimmed of the ";" that ImportBouquetFile appends. If the field
        ' holds a quoted part, only the text inside the first pair of quotes is kept.
        Dim Target As String = parts(10).TrimEnd(";"c)
        If Target.Contains("""") Then Target = Target.Split(""""c)(1)
        ' Splits at the last "/": "dir/userbouquet.a.tv" gives file name "userbouquet.a.tv" and
        ' path "dir/". With no "/", LastIndexOf is -1, so the whole text is the file name and the
        ' path is empty.
        BI_FileName = Target.Substring(Target.LastIndexOf("/") + 1)
        BI_Path = Target.Substring(0, Target.LastIndexOf("/") + 1)
    End Sub

    ''' <summary>
    ''' Fields 0 and 1 are the bouquet name and file name that ImportBouquetFile prepends, and
    ''' fields 2 to 8 are the reference values, with ids passed through HexToLong. Everything from
    ''' field 12 on is joined back with ":" so colons inside the name or appended description
    ''' survive. A line with 12 or fewer fields gives an empty name.
    ''' </summary>
    Private Sub ImportBouquetChannel(ByVal parts() As String)
        B_Name = parts(0)
        B_FileName = parts(1)
        B_ServiceIndex = parts(2)
        B_Flags = parts(3)
        B_ServiceType = parts(4)
        B_ServiceID = HexToLong(parts(5))
        B_TransponderID = HexToLong(parts(6))
        B_NetworkID = HexToLong(parts(7))
        B_Namespace = HexToLong(parts(8))
        B_ChannelName = If(parts.Length > 12, String.Join(":", parts, 12, parts.Length - 12), "")
    End Sub

    ''' <summary>
    ''' Reads one bouquet file into the shared lists. Each #SERVICE line whose second field is not
    ''' "7" becomes a channel line, prefixed with the latest #NAME and the file name. Other #SERVICE
    ''' lines become reference lines ending in ";". A #DESCRIPTION directly after a channel line is
    ''' appended to it.
    ''' </summary>
    Private Sub ImportBouquetFile(ByVal myfile As String)
        Try
            Dim Name As String = ""
            Dim FileName As String = Path.GetFileName(myfile)
            Dim Channel As Boolean = False
            Dim Start As Integer = BouquetChannelLines.Count
            Dim Index As Integer = BouquetIndexLines.Count
            For Each Line As String In File.ReadAllLines(myfile, Encoding.UTF8)
                ' Value is the text after the first space, or the whole line when there is none,
                ' because IndexOf then returns -1.
                Dim Value As String = Line.Substring(Line.IndexOf(" ") + 1)
                If Line.StartsWith("#NAME") Then Name = Value
                ' The description is tested against the previous line's Channel value before
                ' Channel is recomputed, so it attaches only to a channel line directly above it.
                If Line.StartsWith("#DESCRIPTION") AndAlso Channel = True Then BouquetChannelLines(BouquetChannelLines.Count - 1) &= Value
                Channel = Line.StartsWith("#SERVICE") AndAlso Value.Split(":"c)(1) <> "7"
                If Channel = True Then BouquetChannelLines.Add(Name & ":" & FileName & ":" & Value)
                If Line.StartsWith("#SERVICE") AndAlso Channel = False Then BouquetIndexLines.Add(Value & ";")
            Next
            ' The file's own name is inserted where its reference lines began, when the file added
            ' channels or added no references. A file holding only references to other bouquets
            ' therefore gets no entry of its own. For example, 3 channels and no references insert
            ' the name; no channels and 2 references do not.
            If BouquetChannelLines.Count > Start OrElse BouquetIndexLines.Count = Index Then BouquetIndexLines.Insert(Index, FileName)
        Catch ex As Exception
            WriteErrorLog("Error: ", ex.ToString)
            MsgBox(Language.GetString("bouquetserror"), MsgBoxStyle.Critical, Language.GetString("error"))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the cached XML for a source file from a folder named by ComputeFileMd5 of that file,
    ''' and records both file paths in settings for later saves. It copies the service data into
    ''' ChannelData and ServiceInfo, fills the list through LoadServices, and sizes the form by
    ''' whether any provider exists. On failure the cache folder is deleted and the application
    ''' exits, so a later open rebuilds it.
    ''' </summary>
    Public Sub LoadServiceData(ByVal myfile As String, ByVal clearFirst As Boolean)
        Try
            Me.ST_Status.Text = Language.GetString("StartUpXMLLoad")
            Application.DoEvents()
            If clearFirst = True Then
                Me.ST_ProgressBar.Value = 0
                ST_Menu.Refresh()
                Me.ServiceData.Reset()
                Me.ServiceInfo.Reset()
                Me.BouquetData.Reset()
                Me.ChannelData.Reset()
            End If
            Dim servicepath As String = My.Settings.servicepath & "\" & ComputeFileMd5(myfile) & "\"
            Me.ServiceData.ReadXml(servicepath & "lamedb.xml")
            My.Settings.lastservicefile = servicepath & "lamedb.xml"
            IO.File.SetLastAccessTime(servicepath & "lamedb.xml", Date.Now)
            ' The schema from resources is read first so the bouquet tables take its structure
            ' rather than one inferred from the data.
            Me.BouquetData.ReadXmlSchema(New StringReader(My.Resources.bouquetschema))
            Me.BouquetData.ReadXml(servicepath & "bougetsdata.xml")
            My.Settings.lastbonquetfile = servicepath & "bougetsdata.xml"
            IO.File.SetLastAccessTime(servicepath & "bougetsdata.xml", Date.Now)
            My.Settings.Save()
            ' Copying replaces ChannelData and ServiceInfo with new instances. CaseSensitive then
            ' makes string comparisons case-sensitive, including the LIKE filters in
            ' ApplyChannelEdit.
            Me.ChannelData = Me.ServiceData.Copy
            Me.ServiceInfo = Me.ServiceData.Copy
            Me.ChannelData.CaseSensitive = True
            Me.ServiceData.CaseSensitive = True
            Me.BouquetData.CaseSensitive = True
            Me.ServiceInfo.CaseSensitive = True
            LoadServices()
            If My.Settings.formeffect = True Then
                Me.TI_Open.Enabled = True
            Else
                Me.Height = 475
            End If
            ' With no providers the form collapses to height 75, the open timer is stopped, and
            ' the status names the empty TV or radio view.
            If Me.CB_Provider.Items.Count > 0 Then
                Me.CB_Provider.SelectedIndex = 0
            Else
                Me.TI_Open.Enabled = False
                Me.Height = 75
                If My.Settings.showtype = "TV" Then
                    Me.ST_Status.Text = Language.GetString("notvchannels")
                ElseIf My.Settings.showtype = "Radio" Then
                    Me.ST_Status.Text = Language.GetString("noradiochannels")
                End If
            End If
            If Me.LV_Channel.Items.Count > 0 Then
                Me.LV_Channel.Items(0).Selected = True
            End If
            Me.MI_Save.Enabled = True
            Me.MI_SaveAs.Enabled = True
            Me.MI_Functions.Enabled = True
        Catch ex As Exception
            WriteErrorLog("Error: ", ex.ToString)
            MsgBox(Language.GetString("XMLerror"), MsgBoxStyle.Critical, Language.GetString("error"))
            Directory.Delete(My.Settings.servicepath & "\" & ComputeFileMd5(myfile) & "\", True)
            Environment.Exit(0)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cache folder for a source file when needed, then loads it. The service XML is
    ''' created only if lamedb.xml is absent and the bouquet XML only if bougetsdata.xml is absent,
    ''' so an existing cache is reused. When ServiceData already holds tables nothing is loaded; the
    ''' user is asked instead, and OK starts TI_Close.
    ''' </summary>
    Public Sub OpenServiceFile(ByVal myfile As String, Optional ByVal clearFirst As Boolean = False)
        Me.BouquetChannelLines.Clear()
        Me.BouquetIndexLines.Clear()
        Me.LineNumber = 0

        Me.ST_Status.Text = Language.GetString("StartConfig")
        Application.DoEvents()

        Dim savepath As String = My.Settings.servicepath & "\" & ComputeFileMd5(myfile) & "\"

        If Directory.Exists(savepath) = False Then Directory.CreateDirectory(savepath)
        If My.Settings.lastprofil = "doNothing" Then
            ' With the "doNothing" profile the source file is also copied into the cache folder.
            File.Copy(myfile, savepath & Path.GetFileName(myfile), True)
        End If
        If File.Exists(savepath & "lamedb.xml") = False Then
            ' ParseServiceFile runs before WriteChannelFile, which writes out TransponderLines and
            ' ServiceLines.
            ParseServiceFile(myfile)
            WriteChannelFile(savepath & "lamedb.xml")
        End If
        If File.Exists(savepath & "bougetsdata.xml") = False Then
            ' Bouquet files are picked from the source file's folder by name, then copied into the
            ' cache and imported in the order GetFiles returns them. The result is written once.
            For Each bouquetFile As String In Directory.GetFiles(Path.GetDirectoryName(myfile))
                If bouquetFile.Contains("userbouquet") Or bouquetFile.Contains("radiobouquet.") And Not bouquetFile.EndsWith("readme.txt") Then
                    ' When the source folder is the cache folder the copy is skipped, because
                    ' File.Copy cannot copy a file onto itself.
                    If (Path.GetDirectoryName(bouquetFile) & "\") = savepath Then
                    Else
                        File.Copy(bouquetFile, savepath & Path.GetFileName(bouquetFile), True)
                    End If
                    ImportBouquetFile(bouquetFile)
                End If
            Next
            WriteBouquetFile(savepath & "bougetsdata.xml")
        End If
        If Me.ServiceData.Tables.Count > 0 Then
            Dim result As Microsoft.VisualBasic.MsgBoxResult = MsgBox(Language.GetString("messagenot"), MsgBoxStyle.OkCancel, Language.GetString("sourcenot"))
            If result = MsgBoxResult.Ok Then
                TI_Close.Enabled = True
            End If
        Else
            LoadServiceData(myfile, clearFirst)
        End If
    End Sub

    ''' <summary>
    ''' Decrypts a language file with Rijndael and loads the result as the resource assembly behind
    ''' Language. The key is the 16-byte MD5 hash of the password's UTF-8 bytes, and the first Size
    ''' bytes of the file are the IV, so Size must equal the cipher's block size in bytes. The
    ''' plaintext goes to a temporary file, which Assembly.LoadFile then loads. Any failure is
    ''' logged and reported, and the application exits.
    ''' </summary>
    Public Sub LoadLanguage(ByVal FileName As String, ByVal myPassword As String, ByVal Size As Integer)
        Try
            Dim RijndaelAlg As New RijndaelManaged
            Dim HashProvider As New MD5CryptoServiceProvider
            Dim Key As Byte() = HashProvider.ComputeHash(Encoding.UTF8.GetBytes(myPassword))
            Dim Input As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim TempFile As String = Path.GetTempFileName
            Dim Output As New FileStream(TempFile, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim IV(Size - 1) As Byte
            HashProvider.Clear()
            Input.Read(IV, 0, Size)
            RijndaelAlg.IV = IV
            RijndaelAlg.Key = Key
            Dim Decryptor As CryptoStream = New CryptoStream(Input, RijndaelAlg.CreateDecryptor, CryptoStreamMode.Read)
            Dim Buffer(Input.Length - Size) As Byte
            Decryptor.Read(Buffer, 0, Buffer.Length)
            Output.Write(Buffer, 0, Buffer.Length)
            Output.Close()
            Input.Close()
            Decryptor.Close()
            RijndaelAlg.Clear()
            ' The ResourceManager reads the named resource set from the loaded assembly, and
            ' Language.GetString calls elsewhere look up their text there.
            Language = New ResourceManager("PiconManager.R3", Assembly.LoadFile(TempFile))
        Catch ex As Exception
            WriteErrorLog("Error: ", ex.ToString)
            MsgBox("Error while decrypting database", MsgBoxStyle.Critical, "error")
            Environment.Exit(0)
        End Try
    End Sub

End Class
