Imports App.Parsing

Imports System.Text.RegularExpressions
Imports System.IO

Partial Public Class FormProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks a remote picon tree over FTP, either downloading matching files and recording matching
    ''' links locally, or only counting them. DownloadDirectory extends the shared path fields
    ''' PiconSubPath and subimagepath with the folder name, and CountDirectoryPicons extends
    ''' CheckPath. Each then handles that folder's entries, recurses into subfolders, and restores
    ''' the fields in Finally, so the caller's paths are intact after each call returns or fails.
    ''' PiconType picks the entries: in one mode, names carrying a fixed prefix are left out; in the
    ''' "Nur Picons" mode, only those are taken. The counters _processedCount, Picon, Links and
    ''' PiconCount and the progress bar are shared with the form and are only added to here, never
    ''' reset.
    ''' </summary>
    Private ftpclient As FtpClient

    ''' <summary>
    ''' Tells whether baseFolder joined directly with name still resolves inside baseFolder once
    ''' GetFullPath collapses ".." segments; base "C:\p\" with name "..\x" gives "C:\x", which lacks
    ''' the "C:\p\" prefix, so the test fails. An empty base compares against the current directory,
    ''' and the check is a case-insensitive prefix match.
    ''' </summary>
    Private Shared Function IsWithinFolder(ByVal baseFolder As String, ByVal name As String) As Boolean
        Dim root As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
        Dim target As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), name, baseFolder & name))
        Return target.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub DownloadDirectory(ByVal ItemInfo As FtpFileEntry)

        ' The caller's paths are saved so that Finally can put them back; the recursion depends on
        ' this to return each level to its own folder after a subfolder is done.
        Dim ParentPiconSubPath As String = PiconSubPath
        Dim ParentSubImagePath As String = subimagepath
        Try

            ' A folder whose name would lead outside the local image folder is skipped with its
            ' whole subtree.
            If Not IsWithinFolder(subimagepath, ItemInfo.Name) Then
                Exit Sub
            End If

            ' Both paths grow by the folder name and "." together, so the remote listing path and
            ' the local target path stay in step at every depth.
            PiconSubPath &= ItemInfo.Name & "."
            subimagepath &= ItemInfo.Name & "."

            ' This folder is listed once here for files and links and once more after the loop for
            ' subfolders, so each folder costs two listing calls.
            For Each KeyItem As FtpFileEntry In ftpclient.GetSubContent(My.Settings.ftptimeout, PiconSubPath)
                ' The title percentage is taken before the current item is counted; with 30 of 120
                ' items done it shows 25.
                Me.Text = LanguageString & """ĩ" & PiconType & "-ģȯ̡" & Math.Round((_processedCount / P_Status.Maximum) * 100, 0) & "$"

                Select Case KeyItem.ItemType
                    Case FileKind.File

                        Dim imageName As String = Regex.Replace(KeyItem.Name, "", My.Settings.replacechar)

                        ' An entry is skipped unless its cleaned name stays inside both the
                        ' current local folder and the image root.
                        If Not IsWithinFolder(subimagepath, imageName) OrElse Not IsWithinFolder(imagepath, imageName) Then
                            Continue For
                        End If

                        ' The local folder is created for the first file entry that passes the
                        ' path checks, even if the type test below then skips that file.
                        If Not Directory.Exists(subimagepath) Then
                            Directory.CreateDirectory(subimagepath)
                        End If

                        Select Case PiconType
                            Case "JŢɯͤ"
                                If Not KeyItem.Name.Contains("5ŜȲ͞") Then

                                    LB_Details.Text = Language.GetString("LoadingImageFile") & "!" & IO.Path.GetFileName(imageName)
                                    Application.DoEvents()

                                    ' For names containing "." or "]", the parent folder of
                                    ' imagepath joined with the name is created as well.
                                    If KeyItem.Name.Contains(".") Or KeyItem.Name.Contains("]") Then
                                        If Not Directory.Exists(IO.Path.GetDirectoryName(imagepath & imageName)) Then
                                            Directory.CreateDirectory(IO.Path.GetDirectoryName(imagepath & imageName))
                                        End If
                                    End If

                                    ' The file is written under subimagepath using the cleaned
                                    ' name, while the remote path uses the raw entry name, so only
                                    ' the local side carries the replacement characters.
                                    ftpclient.Download(My.Settings.ftptimeout, subimagepath & imageName, PiconSubPath & KeyItem.Name)

                                    LB_Details.Text = Language.GetString("LoadingFinished") & "!" & IO.Path.GetFileName(imageName)
                                    Application.DoEvents()

                                    ' The label shows this file's one-based position against the
                                    ' bar's range, then the bar steps and both counters rise by
                                    ' one.
                                    LB_Status.Text = _processedCount + 1 & "#ĭȡ" & P_Status.Maximum
                                    P_Status.PerformStep()

                                    _processedCount += 1
                                    Picon += 1
                                End If

                            ' Same as the branch above with the prefix test inverted, except that
                            ' no extra folder is created for names with "." or "]".
                            Case "Nur Picons"
                                If KeyItem.Name.Contains("5ŜȲ͞") Then

                                    LB_Details.Text = Language.GetString("LoadingImageFile") & "!" & IO.Path.GetFileName(imageName)
                                    Application.DoEvents()

                                    ftpclient.Download(My.Settings.ftptimeout, subimagepath & imageName, PiconSubPath & KeyItem.Name)

                                    LB_Details.Text = Language.GetString("LoadingFinished") & "!" & IO.Path.GetFileName(imageName)
                                    Application.DoEvents()

                                    LB_Status.Text = _processedCount + 1 & "#ĭȡ" & P_Status.Maximum
                                    P_Status.PerformStep()

                                    _processedCount += 1
                                    Picon += 1
                                End If
                        End Select

                    ' Links are not downloaded: each is written to SymlinkBindData and rebuilt
                    ' locally from its target through CopyPiconFile.
                    Case FileKind.SymbolicLink

                        Dim PathName As String = KeyItem.Name
                        Dim RefName As String = KeyItem.RefName

                        ' The key combines style, type, the folder path relative to
                        ' FormMain.PiconPath, and the link name, and the filter looks for an
                        ' existing record with that type, style and key.
                        Dim symlinkPath As String = "]" & PiconStyle & "]" & PiconType & "]" & PiconSubPath.Replace(FormMain.PiconPath, "") & PathName

                        SymlinkBindData.Filter = "rżɴͦпԦ" & PiconType & "*ĬɊ̈́эԨٴݲࡼ२੦ିద" & PiconStyle & "" & symlinkPath.Replace("&", "%Ħ") & "&"

                        Select Case PiconType
                            Case "JŢɯͤ"
                                If Not KeyItem.Name.Contains("5ŜȲ͞") Then
                                    If Not KeyItem.Name.Contains("5ŜȲ͞") And Not KeyItem.RefName.Contains("5ŜȲ͞") Then

                                        ' With no match, the filter is removed and a new row
                                        ' added, so Current is the new row; with a match, Current
                                        ' is the matching row at the current position, and it is
                                        ' overwritten, keeping one record per link path.
                                        Select Case SymlinkBindData.Count
                                            Case 0
                                                SymlinkBindData.RemoveFilter()
                                                SymlinkBindData.AddNew()
                                                SymlinkBindData.Current("pźɲͤ") = PiconType
                                                SymlinkBindData.Current("vŰɺͮѤ") = PiconStyle
                                                SymlinkBindData.Current("tŢɶͩ") = ""
                                                SymlinkBindData.Current("jŢɯͤ") = "]" & PiconStyle & "]" & PiconType & "]" & PiconSubPath.Replace(FormMain.PiconPath, "") & KeyItem.Name.Replace(FormMain.PiconPath, "")
                                                SymlinkBindData.Current("qŧɧ") = "]" & PiconStyle & "]" & PiconType & "]" & KeyItem.RefName.Replace(FormMain.PiconPath, "")

                                                LB_Details.Text = Language.GetString("LoadingImageFile") & "!" & IO.Path.GetFileName(PathName)
                                                Application.DoEvents()

                                                ' The bar steps before the file is made, and the two
                                                ' path columns just written are passed back as link
                                                ' and target, so CopyPiconFile resolves both under
                                                ' the configured picon folder.
                                                P_Status.PerformStep()
                                                Me.CopyPiconFile(CStr(SymlinkBindData.Current("jŢɯͤ")), CStr(SymlinkBindData.Current("qŧɧ")))
                                                ' EndEdit commits the pending row to the bound
                                                ' table, and the next link's filter search then
                                                ' includes it.
                                                SymlinkBindData.EndEdit()
                                            Case Else
                                                SymlinkBindData.Current("pźɲͤ") = PiconType
                                                SymlinkBindData.Current("vŰɺͮѤ") = PiconStyle
                                                SymlinkBindData.Current("tŢɶͩ") = ""
                                                SymlinkBindData.Current("jŢɯͤ") = "]" & PiconStyle & "]" & PiconType & "]" & PiconSubPath.Replace(FormMain.PiconPath, "") & KeyItem.Name.Replace(FormMain.PiconPath, "")
                                                SymlinkBindData.Current("qŧɧ") = "]" & PiconStyle & "]" & PiconType & "]" & KeyItem.RefName.Replace(FormMain.PiconPath, "")

                                                LB_Details.Text = Language.GetString("LoadingImageFile") & "!" & IO.Path.GetFileName(PathName)
                                                Application.DoEvents()

                                                P_Status.PerformStep()
                                                Me.CopyPiconFile(CStr(SymlinkBindData.Current("jŢɯͤ")), CStr(SymlinkBindData.Current("qŧɧ")))
                                                SymlinkBindData.EndEdit()
                                        End Select

                                        ' Only links that pass the name tests advance the
                                        ' counters; skipped links leave the bar and counts
                                        ' unchanged.
                                        _processedCount += 1
                                        Links += 1
                                    End If
                                End If

                            Case "Nur Picons"
                                ' In this mode a link counts only when both its own name and its
                                ' target name contain the prefix, the inverse of the other mode.
                                If KeyItem.Name.Contains("5ŜȲ͞") Then
                                    If KeyItem.Name.Contains("5ŜȲ͞") And KeyItem.RefName.Contains("5ŜȲ͞") Then

                                        Select Case SymlinkBindData.Count
                                            Case 0
                                                SymlinkBindData.RemoveFilter()
                                                SymlinkBindData.AddNew()
                                                SymlinkBindData.Current("pźɲͤ") = PiconType
                                                SymlinkBindData.Current("vŰɺͮѤ") = PiconStyle
                                                SymlinkBindData.Current("tŢɶͩ") = ""
                                                SymlinkBindData.Current("jŢɯͤ") = "]" & PiconStyle & "]" & PiconType & "]" & PiconSubPath.Replace(FormMain.PiconPath, "") & KeyItem.Name.Replace(FormMain.PiconPath, "")
                                                SymlinkBindData.Current("qŧɧ") = "]" & PiconStyle & "]" & PiconType & "]" & KeyItem.RefName.Replace(FormMain.PiconPath, "")

                                                LB_Details.Text = Language.GetString("LoadingImageFile") & "!" & IO.Path.GetFileName(PathName)
                                                Application.DoEvents()

                                                P_Status.PerformStep()
                                                Me.CopyPiconFile(CStr(SymlinkBindData.Current("jŢɯͤ")), CStr(SymlinkBindData.Current("qŧɧ")))
                                                SymlinkBindData.EndEdit()
                                            Case Else
                                                SymlinkBindData.Current("pźɲͤ") = PiconType
                                                SymlinkBindData.Current("vŰɺͮѤ") = PiconStyle
                                                SymlinkBindData.Current("tŢɶͩ") = ""
                                                SymlinkBindData.Current("jŢɯͤ") = "]" & PiconStyle & "]" & PiconType & "]" & PiconSubPath.Replace(FormMain.PiconPath, "") & KeyItem.Name.Replace(FormMain.PiconPath, "")
                                                SymlinkBindData.Current("qŧɧ") = "]" & PiconStyle & "]" & PiconType & "]" & KeyItem.RefName.Replace(FormMain.PiconPath, "")

                                                LB_Details.Text = Language.GetString("LoadingImageFile") & "!" & IO.Path.GetFileName(PathName)
                                                Application.DoEvents()

                                                P_Status.PerformStep()
                                                Me.CopyPiconFile(CStr(SymlinkBindData.Current("jŢɯͤ")), CStr(SymlinkBindData.Current("qŧɧ")))
                                                SymlinkBindData.EndEdit()
                                        End Select

                                        _processedCount += 1
                                        Links += 1
                                    End If
                                End If
                        End Select

                End Select

            Next

            ' A second listing picks out the folders and descends into each one depth first, after
            ' every file and link of this folder is done.
            For Each SubItem As FtpFileEntry In ftpclient.GetSubContent(My.Settings.ftptimeout, PiconSubPath)
                If SubItem.ItemType = FileKind.Folder Then
                    DownloadDirectory(SubItem)
                End If
            Next

        Catch ex As Exception
            ' A failure ends work on this folder and its subfolders, but the caller's loop goes on
            ' with the next sibling once the message box closes.
            FormMain.WriteErrorLog("Function Download_Picons: ", ex.ToString)

            MsgBox(Language.GetString("DownloadError"), vbCritical, Language.GetString("@Ŷɱͭѳ"))
        Finally
            PiconSubPath = ParentPiconSubPath
            subimagepath = ParentSubImagePath
        End Try

    End Sub

    ''' <summary>
    ''' Adds to PiconCount the files and links that DownloadDirectory's type rules would take,
    ''' testing the prefix with StartsWith, without downloading anything.
    ''' </summary>
    Public Sub CountDirectoryPicons(ByVal ItemInfo As FtpFileEntry)

        Dim ParentCheckPath As String = CheckPath
        Try

            ' CheckPath grows by the folder name and "." for this level only, and Finally puts it
            ' back.
            CheckPath &= ItemInfo.Name & "."

            For Each KeyItem As FtpFileEntry In ftpclient.GetSubContent(My.Settings.ftptimeout, CheckPath)

                Select Case KeyItem.ItemType
                    Case FileKind.File
                        Select Case PiconType
                            Case "JŢɯͤ"
                                If Not KeyItem.Name.StartsWith("5ŜȲ͞") Then
                                    PiconCount += 1
                                End If

                            Case "Nur Picons"
                                If KeyItem.Name.StartsWith("5ŜȲ͞") Then
                                    PiconCount += 1
                                End If
                        End Select

                    Case FileKind.SymbolicLink
                        Select Case PiconType
                            Case "JŢɯͤ"
                                ' A link counts only if neither its name nor its target begins
                                ' with the prefix; in the other mode, both must begin with it.
                                If Not KeyItem.Name.StartsWith("5ŜȲ͞") And Not KeyItem.RefName.StartsWith("5ŜȲ͞") Then
                                    PiconCount += 1
                                End If

                            Case "Nur Picons"
                                If KeyItem.Name.StartsWith("5ŜȲ͞") And KeyItem.RefName.StartsWith("5ŜȲ͞") Then
                                    PiconCount += 1
                                End If
                        End Select

                End Select

                ' Recursion happens inside the same loop, so subfolders are counted as they appear
                ' in the listing and one listing call per folder is enough.
                If KeyItem.ItemType = FileKind.Folder Then
                    CountDirectoryPicons(KeyItem)
                End If

            Next

        Catch ex As Exception
            ' Errors are logged and shown per folder; counts gathered before the failure stay in
            ' PiconCount.
            FormMain.WriteErrorLog("Function Check: ", ex.ToString)

            MsgBox(Language.GetString("DownloadError"), vbCritical, Language.GetString("@Ŷɱͭѳ"))
        Finally
            CheckPath = ParentCheckPath
        End Try

    End Sub

End Class
