Imports System.IO
Imports System.Security.Cryptography
Imports App.Parsing

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region " Vars "

    Private ImagePath As String
    ''' <summary>
    ''' S_Name and S_Reference identify the channel shown; picon file names are built from them, and
    ''' RenamePiconFiles replaces them after a rename.
    ''' </summary>
    Public S_Name As String
    Public S_Reference As String
    ''' <summary>
    ''' Filtered by UpdatePiconDisplay to find a link entry for the picon shown, and given a new row
    ''' by ImportPicture for each picon added as a link.
    ''' </summary>
    Public SymlinkBindData As New BindingSource
    Private PiconStyles As String
    Private NewReference As String
    Private Servicefile As String
    ''' <summary>
    ''' PiconType and PiconStyle hold the kind and style of the picon last right-clicked, for the
    ''' context-menu handlers.
    ''' </summary>
    Private PiconType As String
    Private PiconStyle As String

#End Region

#Region " Menus "

    ''' <summary>
    ''' Left click shows the clicked style with notify True, so a missing file brings a message
    ''' rather than the placeholder; right click stores kind and style before showing CM_Picons at
    ''' the cursor, so its items act on that picon. Other buttons do nothing.
    ''' </summary>
    Public Sub HandlePiconClick(ByVal e As MouseEventArgs, ByVal kind As String, ByVal styleName As String, ByVal itemName As String)
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                UpdatePiconDisplay(styleName, kind, itemName, True)
            Case Windows.Forms.MouseButtons.Right
                PiconType = kind : PiconStyle = styleName
                CM_Picons.Show(MousePosition)
        End Select
    End Sub

    ''' <summary>
    ''' ImagePath is the file to show, with characters matched by the pattern replaced by the
    ''' replacechar setting. SearchPiconFile uses a plain Replace instead and serves only as the
    ''' filter value for the symlink list, so the two can differ for the same name. The name and
    ''' reference branches do the same work on their own controls.
    ''' </summary>
    Public Sub UpdatePiconDisplay(ByVal styleName As String, ByVal kind As String, ByVal itemName As String, Optional ByVal notify As Boolean = False)
        Try
            ImagePath = My.Settings.piconpath & g.x(1107) & styleName & g.x(1107) & kind & g.x(1107) & System.Text.RegularExpressions.Regex.Replace(itemName, g.x(1108), My.Settings.replacechar) & g.x(1109)
            Dim SearchPiconFile As String = g.x(1107) & styleName & g.x(1107) & kind & g.x(1107) & itemName.Replace(g.x(1106), g.x(1110)) & g.x(1109)
            If IO.File.Exists(ImagePath) Then
                Dim PiconInfo As New FileInfo(ImagePath)
                Select Case kind
                    Case g.x(1103)
                        P_PiconName.Image = LoadImageFromFile(ImagePath) : P_PiconName.Tag = styleName
                        ' The marker box of the shown style gets the bullet and the marker boxes
                        ' of the other styles in the list are cleared.
                        CType(Me.Controls.Item(g.x(1111) & styleName & kind & g.x(1112)), PictureBox).Image = My.Resources.Bullet
                        For Each otherStyle As String In g.x(1112).Split(","c)
                            If otherStyle <> styleName Then CType(Me.Controls.Item(g.x(1111) & otherStyle & kind & g.x(1112)), PictureBox).Image = Nothing
                        Next
                        SymlinkBindData.RemoveFilter() : SymlinkBindData.Filter = g.x(1113) & kind & g.x(1114) & styleName & g.x(1112) & SearchPiconFile & g.x(1106)
                        ' Exactly one matching link row shows the link icon with a tooltip naming
                        ' the linked file; no match or several matches clear it.
                        If SymlinkBindData.Count = 1 Then
                            P_LinkName.Image = My.Resources.Link
                            TT_Details.SetToolTip(P_LinkName, Language.GetString(g.x(1115)) & g.x(1116) & My.Settings.piconpath & CallByName(SymlinkBindData.Item(0), g.x(1117), CallType.Get, 4))
                        Else
                            P_LinkName.Image = Nothing : TT_Details.SetToolTip(P_LinkName, g.x(1112))
                        End If
                    Case g.x(1118)
                        P_PiconReference.Image = LoadImageFromFile(ImagePath) : P_PiconReference.Tag = styleName
                        CType(Me.Controls.Item(g.x(1111) & styleName & kind & g.x(1112)), PictureBox).Image = My.Resources.Bullet
                        For Each otherStyle As String In g.x(1112).Split(","c)
                            If otherStyle <> styleName Then CType(Me.Controls.Item(g.x(1111) & otherStyle & kind & g.x(1112)), PictureBox).Image = Nothing
                        Next
                        SymlinkBindData.RemoveFilter() : SymlinkBindData.Filter = g.x(1113) & kind & g.x(1114) & styleName & g.x(1112) & SearchPiconFile & g.x(1106)
                        If SymlinkBindData.Count = 1 Then
                            P_LinkReference.Image = My.Resources.Link
                            TT_Details.SetToolTip(P_LinkReference, Language.GetString(g.x(1115)) & g.x(1116) & My.Settings.piconpath & CallByName(SymlinkBindData.Item(0), g.x(1117), CallType.Get, 4))
                        Else
                            P_LinkReference.Image = Nothing : TT_Details.SetToolTip(P_LinkReference, g.x(1112))
                        End If
                End Select
            ElseIf notify = False Then
                ' With notify False a missing file shows the None placeholder but still marks the
                ' style and clears the link display, so the view shows which style was asked for.
                Select Case kind
                    Case g.x(1103)
                        P_PiconName.Image = My.Resources.None : P_PiconName.Tag = styleName
                        CType(Me.Controls.Item(g.x(1111) & styleName & kind & g.x(1112)), PictureBox).Image = My.Resources.Bullet
                        For Each otherStyle As String In g.x(1112).Split(","c)
                            If otherStyle <> styleName Then CType(Me.Controls.Item(g.x(1111) & otherStyle & kind & g.x(1112)), PictureBox).Image = Nothing
                        Next
                        P_LinkName.Image = Nothing : TT_Details.SetToolTip(P_LinkName, g.x(1112))
                    Case g.x(1118)
                        P_PiconReference.Image = My.Resources.None : P_PiconReference.Tag = styleName
                        CType(Me.Controls.Item(g.x(1111) & styleName & kind & g.x(1112)), PictureBox).Image = My.Resources.Bullet
                        For Each otherStyle As String In g.x(1112).Split(","c)
                            If otherStyle <> styleName Then CType(Me.Controls.Item(g.x(1111) & otherStyle & kind & g.x(1112)), PictureBox).Image = Nothing
                        Next
                        P_LinkReference.Image = Nothing : TT_Details.SetToolTip(P_LinkReference, g.x(1112))
                End Select
            Else
                MsgBox(Language.GetString(g.x(1120)), MsgBoxStyle.Exclamation, Language.GetString(g.x(1121)))
            End If
        Catch ex As Exception
            WriteErrorLog(g.x(1105), ex.ToString)
            MsgBox(Language.GetString(g.x(1122)), MsgBoxStyle.Critical, Language.GetString(g.x(1121)))
        End Try
    End Sub

    ''' <summary>Loads an image without keeping its file open.</summary>
    Public Function LoadImageFromFile(ByVal path As String) As Image
        ' The MemoryStream is left open because an image from Image.FromStream needs its stream
        ' for its lifetime; the file is released once its bytes are read, so ImportPicture and
        ' RemovePicture can overwrite or delete it.
        Return Image.FromStream(New MemoryStream(IO.File.ReadAllBytes(path)))
    End Function

    ''' <summary>The picon file of the channel shown, in a style and kind folder.</summary>
    Private Function ChannelPiconFile(ByVal style As String, ByVal kind As String) As String
        ' Path.Combine skips empty parts, so a reference picon, kind "", lies straight in the
        ' style folder: with picon path C:\p, style s and reference r the result is C:\p\s\r.png.
        ' Unlike UpdatePiconDisplay, the name is not passed through the replacement pattern.
        Dim Item As String = If(kind = My.Resources.NAMETYPE, S_Name, S_Reference)
        Return IO.Path.Combine(My.Settings.piconpath, style, kind, Item & ".png")
    End Function

    ''' <summary>Marks each style by name and by reference as present in its size, present in another size, or missing; then shows the main style.</summary>
    Public Sub RefreshPiconSizes()
        If S_Name Is Nothing Then Exit Sub
        Try
            Dim Styles As String() = {My.Resources.TRANSPARENT, My.Resources.BLACK, My.Resources.WHITEALPHA}
            ' Styles, Sizes and the HD, SD and 3D control prefixes line up by index: index 1 is
            ' BLACK, sdpiconsize and the box P_SDNameCheck or P_SDReferenceCheck. Find searches
            ' child containers too; a missing box makes (0) throw, which is caught below.
            Dim Sizes As Size() = {My.Settings.hdpiconsize, My.Settings.sdpiconsize, My.Settings.d3piconsize}
            For index As Integer = 0 To Styles.Length - 1
                For Each kind As String In New String() {My.Resources.NAMETYPE, ""}
                    Dim Check As Control = Me.Controls.Find("P_" & New String() {"HD", "SD", "3D"}(index) & If(kind = "", "Reference", "Name") & "Check", True)(0)
                    Dim PiconFile As String = ChannelPiconFile(Styles(index), kind)
                    If Not IO.File.Exists(PiconFile) Then
                        CType(Check, PictureBox).Image = My.Resources.None
                    Else
                        Using Picon As Image = LoadImageFromFile(PiconFile)
                            ' The size must match exactly: with sdpiconsize 100x60, a 220x132 file
                            ' gets the error mark, and no file at all gets None. Using disposes
                            ' the decoded image right after the check.
                            CType(Check, PictureBox).Image = If(Picon.Size = Sizes(index), My.Resources.Check, My.Resources._Error)
                        End Using
                    End If
                Next
            Next
            ' Afterwards the main style is shown for both kinds with notify False, so missing
            ' picons get the placeholder without a message.
            UpdatePiconDisplay(My.Settings.mainpiconstyle, My.Resources.NAMETYPE, S_Name)
            UpdatePiconDisplay(My.Settings.mainpiconstyle, "", S_Reference)
        Catch ex As Exception
            WriteErrorLog("RefreshPiconSizes", ex.ToString)
        End Try
    End Sub

    ''' <summary>Stores a PNG as the channel's picon of a style and kind; as a link, the symlink list also records the file it stands for.</summary>
    Public Sub ImportPicture(ByVal source As String, ByVal style As String, ByVal kind As String, ByVal asLink As Boolean)
        Try
            Dim Target As String = ChannelPiconFile(style, kind)
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Target))
            IO.File.Copy(source, Target, True)
            If asLink Then
                ' For a link, a new row gets kind, style, the target and the source, both with the
                ' picon path removed, and EndEdit commits it before SymlinkData is written to
                ' symlink.xml in the picon folder.
                SymlinkBindData.AddNew()
                SymlinkBindData.Current("pźɲͤ") = kind
                SymlinkBindData.Current("vŰɺͮѤ") = style
                SymlinkBindData.Current("jŢɯͤ") = Target.Replace(My.Settings.piconpath, "")
                SymlinkBindData.Current("qŧɧ") = source.Replace(My.Settings.piconpath, "")
                SymlinkBindData.EndEdit()
                SymlinkData.WriteXml(My.Settings.piconpath & "\symlink.xml")
            End If
            RefreshPiconSizes()
        Catch ex As Exception
            WriteErrorLog("ImportPicture", ex.ToString)
            ' Any failure, not only a bad PNG, is logged and reported with the PNG format message.
            MsgBox(Language.GetString("pngformaterror"), MsgBoxStyle.Critical, Language.GetString("error"))
        End Try
    End Sub

    ''' <summary>Deletes the channel's picon of a style and kind.</summary>
    Public Sub RemovePicture(ByVal item As String, ByVal style As String, ByVal kind As String)
        Try
            ' The item is passed in rather than taken from the channel, and a missing file is
            ' skipped; the size marks are refreshed either way.
            Dim Target As String = IO.Path.Combine(My.Settings.piconpath, style, kind, item & ".png")
            If IO.File.Exists(Target) Then IO.File.Delete(Target)
            RefreshPiconSizes()
        Catch ex As Exception
            WriteErrorLog("RemovePicture", ex.ToString)
        End Try
    End Sub

    ''' <summary>Copies the picon of a style from one kind to the other: by name to by reference, or back.</summary>
    Public Sub CopyPiconToOtherKind(ByVal style As String, ByVal kind As String)
        Try
            ' The target kind is the other one: NAMETYPE gives "", anything else gives NAMETYPE.
            ' Without a source file nothing is copied and only the marks are refreshed.
            Dim Source As String = ChannelPiconFile(style, kind)
            Dim Target As String = ChannelPiconFile(style, If(kind = My.Resources.NAMETYPE, "", My.Resources.NAMETYPE))
            If IO.File.Exists(Source) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Target))
                IO.File.Copy(Source, Target, True)
            End If
            RefreshPiconSizes()
        Catch ex As Exception
            WriteErrorLog("ProcessPiconFile", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' For each style in the list, moves the old picon to its new file name after the channel's
    ''' name or reference has been edited. NewReference starts as S_Reference on every pass, so a
    ''' rename by name leaves the reference unchanged. A non-numeric service ID makes CInt throw
    ''' before any file moves.
    ''' </summary>
    Public Sub RenamePiconFiles(ByVal kind As String)
        Try
            PiconStyles = g.x(1112)
            For Each style As String In PiconStyles.Split(","c)

                Dim NewServiceID As Integer = CInt(TB_ServiceID.Text) : NewReference = S_Reference
                Select Case kind
                    Case g.x(1103)
                        Dim OldPicon As String = My.Settings.piconpath & g.x(1107) & style & g.x(1119) & System.Text.RegularExpressions.Regex.Replace(S_Name, g.x(1108), My.Settings.replacechar) & g.x(1109)
                        Dim NewPicon As String = My.Settings.piconpath & g.x(1107) & style & g.x(1119) & System.Text.RegularExpressions.Regex.Replace(TB_Name.Text, g.x(1108), My.Settings.replacechar) & g.x(1109)
                        If OldPicon <> NewPicon Then
                            ' On a single-line If both statements after Then run only when the old
                            ' file exists; copy with overwrite plus delete acts as a move.
                            If IO.File.Exists(OldPicon) Then IO.File.Copy(OldPicon, NewPicon, True) : IO.File.Delete(OldPicon)
                        End If
                    Case g.x(1118)
                        Dim OldPicon As String = My.Settings.piconpath & g.x(1107) & style & g.x(1112) & TB_Reference.Text & g.x(1109)
                        ' The new reference joins the stored service type, transponder, network
                        ' and namespace with the edited service ID, then BuildReferenceKey
                        ' normalizes it.
                        NewReference = S_ServiceType & g.x(1149) & NewServiceID & g.x(1149) & S_TransponderID & g.x(1149) & S_NetworkID & g.x(1149) & LongToHex(CLng(S_Namespace))
                        NewReference = BuildReferenceKey(NewReference.Split(":"c))
                        Dim NewPicon As String = My.Settings.piconpath & g.x(1107) & style & g.x(1112) & NewReference & g.x(1109)
                        If OldPicon <> NewPicon Then
                            If IO.File.Exists(OldPicon) Then IO.File.Copy(OldPicon, NewPicon, True) : IO.File.Delete(OldPicon)
                        End If
                End Select
            Next
            ' The channel fields take the new name and reference only after all styles are
            ' handled, so RefreshPiconSizes looks for the renamed files.
            S_Name = TB_Name.Text : S_Reference = NewReference : RefreshPiconSizes()
        Catch ex As Exception
            WriteErrorLog(g.x(1116), ex.ToString)
            MsgBox(Language.GetString(g.x(1117)), MsgBoxStyle.Critical, Language.GetString(g.x(1121)))
        End Try
    End Sub

    ''' <summary>
    ''' The whole file is read into memory and hashed; BitConverter's hex text has one substring
    ''' replaced and is lower-cased. Equal content gives equal text, which ImportFromFtp and
    ''' CleanOldServiceFolders use as a folder name. On failure it logs, shows a message and returns
    ''' Nothing.
    ''' </summary>
    Public Function ComputeFileMd5(ByVal path As String) As String
        Dim Hash As String
        Try
            Dim Prov As New MD5CryptoServiceProvider()
            Prov.ComputeHash(My.Computer.FileSystem.ReadAllBytes(path))
            Hash = BitConverter.ToString(Prov.Hash).Replace(g.x(1123), g.x(1112)).ToLower
            Prov.Dispose()
        Catch ex As Exception
            WriteErrorLog(g.x(1105), ex.ToString)
            MsgBox(Language.GetString(g.x(1122)), MsgBoxStyle.Critical, Language.GetString(g.x(1121)))
            Hash = Nothing
        End Try
        Return Hash
    End Function

    ''' <summary>
    ''' A part longer than one character that starts with zero loses its first character, then keeps
    ''' losing characters while it starts with a fixed string; the caller's array is changed in
    ''' place. Parts 0 to 3 go through CLng and LongToHex, part 4 is appended as given, and the key
    ''' is upper-cased. Fewer than five parts, or a part CLng cannot read, logs an error and returns
    ''' Nothing.
    ''' </summary>
    Public Function BuildReferenceKey(ByVal parts As String()) As String
        Dim Reference As String
        Try
            For index As Integer = 0 To parts.Length - 1
                If parts(index).Length <= 1 Then Continue For
                ' StartsWith(0) compares with the text "0", as the Integer is converted to String.
                If parts(index).StartsWith(0) Then
                    Do : parts(index) = parts(index).Remove(0, 1)
                    Loop While parts(index).StartsWith(g.x(1151))
                End If
            Next
            Reference = g.x(1150) & LongToHex(CLng(parts(0))) & g.x(1152) & LongToHex(CLng(parts(1))) & g.x(1152) & LongToHex(CLng(parts(2))) & g.x(1152) & LongToHex(CLng(parts(3))) & g.x(1152) & parts(4) & g.x(1112)
            Reference = Reference.ToUpper
        Catch ex As Exception
            WriteErrorLog(g.x(1116), ex.ToString)
            MsgBox(Language.GetString(g.x(1117)), MsgBoxStyle.Critical, Language.GetString(g.x(1121)))
            Reference = Nothing
        End Try
        Return Reference
    End Function

    ''' <summary>
    ''' Removes cached service folders, keeping the one named after the current source file's hash.
    ''' A folder goes when its last access date is listdelete days or more ago: with listdelete 7, a
    ''' folder last used 10 days ago is deleted and one used 3 days ago stays. Only dates are
    ''' compared, so the time of day does not count.
    ''' </summary>
    Public Sub CleanOldServiceFolders()
        Try
            If My.Settings.lastsourcefile <> g.x(1112) Then
                For Each folder As String In IO.Directory.GetDirectories(My.Settings.servicepath)
                    If IO.Path.GetFileNameWithoutExtension(folder) = ComputeFileMd5(My.Settings.lastsourcefile) Then Continue For
                    Select Case (Now.Date - IO.File.GetLastAccessTime(folder).Date).Days
                        Case Is < My.Settings.listdelete
                        Case Else : IO.Directory.Delete(folder, True)
                    End Select
                Next
            End If
        Catch ex As Exception
            WriteErrorLog(g.x(1116), ex.ToString)
            MsgBox(Language.GetString(g.x(1117)), MsgBoxStyle.Critical, Language.GetString(g.x(1121)))
        End Try
    End Sub

    ''' <summary>
    ''' Downloads a profile's service list into a cache folder named after the file's hash. An
    ''' unchanged list maps to the existing folder, so the temporary file is removed and bouquets
    ''' are not fetched again; a new list gets its own folder with the service file and each bouquet
    ''' entry whose name contains either of two fixed substrings. The file is then opened and
    ''' recorded as last source and profile. Without a connection after login nothing else happens.
    ''' </summary>
    Public Sub ImportFromFtp(ByVal profile As String)
        Try
            Dim FTP As New FtpClient : Application.DoEvents()
            LoadNetworkProfile(profile) : FTP.PassiveMode = Mode
            FTP.Connect(My.Settings.ftptimeout, HostAddress, Port)
            FTP.Login(My.Settings.ftptimeout, UserName, Password)
            If FTP.IsConnected Then
                Dim TempFile As String = IO.Path.GetTempFileName()
                Select Case BoxType
                    Case g.x(1129) : Servicefile = g.x(1112)
                    Case g.x(1130) : Servicefile = g.x(1112)
                End Select
                FTP.Download(My.Settings.ftptimeout, TempFile, ServicePath & Servicefile)
                Dim TargetData As String = My.Settings.servicepath & g.x(1107) & ComputeFileMd5(TempFile) & g.x(1107)
                If IO.Directory.Exists(TargetData) = False Then
                    IO.Directory.CreateDirectory(TargetData) : IO.File.Move(TempFile, TargetData & Servicefile) : IO.File.Delete(TempFile)
                    For Each entry As FtpFileEntry In FTP.GetSubContent(My.Settings.ftptimeout, BouquetPath)
                        ' IsInsideFolder keeps an entry name that resolves elsewhere, for example
                        ' one containing .., from being written outside the cache folder.
                        If (entry.Name.Contains(g.x(1132)) Or entry.Name.Contains(g.x(1131))) AndAlso IsInsideFolder(TargetData, TargetData & entry.Name) Then FTP.Download(My.Settings.ftptimeout, TargetData & entry.Name, BouquetPath & entry.Name)
                    Next
                Else
                    IO.File.Delete(TempFile)
                End If 'directory exist
                My.Settings.lastsourcefile = TargetData & Servicefile
                My.Settings.lastprofil = ProfilName : OpenServiceFile(My.Settings.lastsourcefile, False) : Text = g.x(1128) & ProfilName
                FTP.Close(My.Settings.ftptimeout)
            End If
        Catch ex As Exception
            ST_Status.Text = Language.GetString(g.x(1133)).Replace(g.x(1134), My.Settings.lastprofil)
            WriteErrorLog(g.x(1105), ex.ToString)
            MsgBox(Language.GetString(g.x(1122)), MsgBoxStyle.Critical, Language.GetString(g.x(1121)))
        End Try
    End Sub

    ''' <summary>
    ''' Both paths are made absolute and the folder gets a trailing separator, so for folder C:\s\ab
    ''' the file C:\s\ab\x.tv passes, C:\s\abc\x.tv fails, and C:\s\ab\..\y resolves to C:\s\y and
    ''' fails. The folder itself fails, since the path must be longer; case is ignored.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal folder As String, ByVal filePath As String) As Boolean
        Dim BaseFull As String = IO.Path.GetFullPath(folder)
        If Not BaseFull.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then BaseFull &= IO.Path.DirectorySeparatorChar
        Dim FileFull As String = IO.Path.GetFullPath(filePath)
        Return FileFull.Length > BaseFull.Length AndAlso FileFull.StartsWith(BaseFull, StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

End Class
