
''' <summary>
''' Composites a sample picon onto a chosen template at a chosen size and background colour, then
''' quantizes the result with a bundled pngquant executable for preview. Load writes that executable
''' from resources to the temp folder, fills the combo boxes and template list, and picks a random
''' picon from the folder named by Style and Type. Each combo, size or colour change re-runs
''' PickRandomThumbnail and/or RenderPreview, which draws a bitmap, saves it to tmpPath, runs
''' pngquant and shows the output. The Convert flag decides whether closing deletes the extracted
''' executable.
''' </summary>
Public Class FormConvert
#Region "Public Variables"
    ''' <summary>
    ''' Colour count given to pngquant as its first argument; it is 256 at load and is then set by
    ''' position in C_ColorDepth_SelectedIndexChanged.
    ''' </summary>
    Public ColorDepth As Integer
    Public Format As System.Drawing.Imaging.ImageFormat
    ''' <summary>
    ''' tmpPath holds the file GetTempFileName creates; RenderPreview saves its bitmap there and has
    ''' pngquant write to tmpPath plus ".png".
    ''' </summary>
    Public Extension, tmpPath, ThumbnailFile, Style, Type As String
    Public FileList As New List(Of String)
    Public pngquant As String
#End Region
#Region "startup"
    Private Sub FormConvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.C_Template.Items.Clear()
        'extract pngquant.exe to the temp folder
        pngquant = System.IO.Path.GetTempPath() & "pngquant.exe"
        Dim objStream As New System.IO.FileStream(pngquant, System.IO.FileMode.Create)
        objStream.Write(My.Resources.pngquant, 0, My.Resources.pngquant.Length)
        objStream.Close()
        System.IO.File.SetAttributes(pngquant, CType(&H80000000, System.IO.FileAttributes)) 'Mono: sets the Unix executable bit

        ' Must run before the lines below, because it sets Language, which they read, and adds the
        ' items they select.
        Me.RefreshLocalizedText()

        ' GetFiles searches only the top level of templatepath. Each name without its extension is
        ' added once, skipping names already listed, such as the localized "Customized" entry, and
        ' the name "Overlay-JU", whose Case does nothing.
        For Each File As String In System.IO.Directory.GetFiles(My.Settings.templatepath, "*.png")
            If Not Me.C_Template.Items.Contains(System.IO.Path.GetFileNameWithoutExtension(File)) Then
                Select Case System.IO.Path.GetFileNameWithoutExtension(File)
                    Case "Overlay-JU"
                    Case Else
                        Me.C_Template.Items.Add(System.IO.Path.GetFileNameWithoutExtension(File))
                End Select
            End If
        Next
        ColorDepth = 256
        tmpPath = System.IO.Path.GetTempFileName
        Format = System.Drawing.Imaging.ImageFormat.Png
        Extension = "*.png"
        Style = My.Settings.mainpiconstyle
        Type = My.Settings.mainpicontype
        ' Runs before the SelectedIndex assignments below because each of them raises a change
        ' handler that renders ThumbnailFile.
        Call PickRandomThumbnail()
        Me.C_Template.SelectedIndex = 0
        Me.C_Source.SelectedIndex = Me.C_Source.FindString(My.Settings.mainpiconstyle)
        Me.C_Destination.SelectedIndex = 0
        Me.C_ColorDepth.SelectedIndex = 0
        Select Case My.Settings.mainpicontype
            Case "HD"
                Me.C_SourceType.SelectedIndex = Me.C_SourceType.FindString(Language.GetString("HD"))
            Case "SD"
                Me.C_SourceType.SelectedIndex = Me.C_SourceType.FindString(Language.GetString("SD"))
        End Select
        Me.C_Format.SelectedIndex = 0
    End Sub

    Private Sub FormConvert_Closing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closing
        ' Convert is set only by B_Convert_Click, so the extracted executable stays on disk when
        ' the form closes through conversion and is deleted on any other close.
        If Not Convert Then System.IO.File.Delete(pngquant)
    End Sub
#End Region
#Region "ValidateResolution"
    ''' <summary>
    ''' Accepts text with a colon between two non-empty runs that contain no whitespace, "*" or ";".
    ''' Example: "220:132" passes, "220 :132" fails on the space, and "220x132" fails for lacking a
    ''' colon. Digits are not checked here; conversion to numbers happens in RenderPreview.
    ''' </summary>
    Public Function IsValidSizeText(ByVal Resolution As String) As Boolean
        Dim Pattern As String = "^[^\s*;*]+:[^\s*;*]+$"
        If Not Resolution.Contains(":") Or Resolution = "" Then
            Return False
        End If
        Return System.Text.RegularExpressions.Regex.IsMatch(Resolution, Pattern)
    End Function
#End Region
#Region "Language"
    ''' <summary>
    ''' Clears all six combo boxes before refilling them, so a later call also drops the template
    ''' file names Load added after its own call.
    ''' </summary>
    Public Sub RefreshLocalizedText()
        Me.C_Template.Items.Clear()
        Me.C_Source.Items.Clear()
        Me.C_SourceType.Items.Clear()
        Me.C_Format.Items.Clear()
        Me.C_ColorDepth.Items.Clear()
        Me.C_Destination.Items.Clear()

        Language = My.Forms.FormMain.Language

        Me.Text = Language.GetString("Converter")

        Me.C_Template.Items.Add(Language.GetString("Customized"))

        Me.C_Source.Items.Add(Language.GetString("HD"))
        Me.C_Source.Items.Add(Language.GetString("SD"))
        Me.C_Source.Items.Add(Language.GetString("3D"))

        Me.C_SourceType.Items.Add(Language.GetString("HD"))
        Me.C_SourceType.Items.Add(Language.GetString("SD"))

        Me.C_Format.Items.Add(Language.GetString("JPG"))

        ' Six entries, which C_ColorDepth_SelectedIndexChanged maps by position rather than text:
        ' 0 gives 256, 1 gives 128, and so on down to 5, which gives 8.
        Me.C_ColorDepth.Items.Add(Language.GetString("256") + " " + Language.GetString("Colors"))
        Me.C_ColorDepth.Items.Add(Language.GetString("256") + " " + Language.GetString("32bit"))
        Me.C_ColorDepth.Items.Add(Language.GetString("256") + " " + Language.GetString("168bit"))
        Me.C_ColorDepth.Items.Add(Language.GetString("256") + " " + Language.GetString("16bit"))
        Me.C_ColorDepth.Items.Add(Language.GetString("256") + " " + Language.GetString("8bit"))
        Me.C_ColorDepth.Items.Add(Language.GetString("256") + " " + Language.GetString("8bit"))

        Me.C_Destination.Items.Add(Language.GetString("HD") + " " + Language.GetString("..."))
        Me.C_Destination.Items.Add(Language.GetString("SD") + " " + Language.GetString("..."))
        Me.C_Destination.Items.Add(Language.GetString("3D") + " " + Language.GetString("..."))

        Me.LB_Original.Text = Language.GetString("Original")
        Me.LB_Edited.Text = Language.GetString("Edited")
        Me.LB_Template.Text = Language.GetString("Template")
        Me.LB_Source.Text = Language.GetString("Source")
        Me.LB_Size.Text = Language.GetString("Size")
        Me.LB_Format.Text = Language.GetString("Format")
        Me.LB_Background.Text = Language.GetString("Background")
        Me.LB_ColorDepth.Text = Language.GetString("Colors")
        Me.LB_Save.Text = Language.GetString("Save")
        Me.B_Convert.Text = Language.GetString("Convert")

        Me.TT_Details.SetToolTip(Me.P_NextPicon, Language.GetString("NextPicon"))
    End Sub
#End Region
#Region "NextPicon"
    ''' <summary>
    ''' Collects every PNG under piconpath/Style/Type/, subfolders included, and picks one at
    ''' random. Random.Next(0, Count) returns 0 for an empty list, and the Count check then sets
    ''' ThumbnailFile to an empty string, which RenderPreview replaces with the None resource.
    ''' </summary>
    Public Sub PickRandomThumbnail()
        Try
            FileList.Clear()
            If System.IO.Directory.Exists(My.Settings.piconpath & "/" & Style & "/" & Type & "/") Then FileList.AddRange(System.IO.Directory.GetFiles(My.Settings.piconpath & "/" & Style & "/" & Type & "/", "*.png", System.IO.SearchOption.AllDirectories))
            Randomize()
            Dim randomGenerator As New Random
            Dim Rnd_Picon As Integer = randomGenerator.Next(0, Me.FileList.Count)
            If Me.FileList.Count > 0 Then
                Me.ThumbnailFile = Me.FileList.Item(Rnd_Picon)
                Exit Sub
            End If
            Me.ThumbnailFile = ""
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("NextPicon", ex.ToString)
            MsgBox(Language.GetString("NextPiconFail"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub
#End Region
#Region "Convert"
    ''' <summary>
    ''' Loads the picon, or the None resource when its file is absent, and the template, then draws
    ''' both over the background colour at the TB_Size size and replaces P_Edited with pngquant's
    ''' output. When Preview is True, P_Original and P_Edited are not set before quantizing; every
    ''' caller here passes False.
    ''' </summary>
    Public Sub RenderPreview(ByVal Imagename As String, ByVal templateName As String, ByVal Preview As Boolean)
        Try
            If System.IO.File.Exists(Imagename) Then
                Me.Picon = My.Forms.FormMain.LoadImageFromFile(Imagename)
            Else
                Me.Picon = My.Resources.None
            End If
            ' The path tried is templatepath, a dot, then templateName, for example templatepath &
            ' ".Basic.png" for the template "Basic"; when that file is absent, templatepath itself
            ' is loaded.
            If System.IO.File.Exists(My.Settings.templatepath & "." & templateName) Then
                Me.Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath & "." & templateName)
            Else
                Me.Template = My.Forms.FormMain.LoadImageFromFile(My.Settings.templatepath)
            End If
            ' TB_Size text "220:132" splits into width 220 and height 132; a part CInt cannot
            ' convert throws, and the Catch below reports it.
            Dim SizeParts() As String = Me.TB_Size.Text.Split(":"c)
            Dim previewSize As New Size(CInt(SizeParts(0)), CInt(SizeParts(1)))
            Dim target As Bitmap = New Bitmap(previewSize.Width, previewSize.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            ' The background is filled first, then the picon is stretched to full size, then the
            ' template is drawn on top; a transparent CD_Change colour leaves the ARGB background
            ' transparent.
            Using gr As Graphics = Graphics.FromImage(target), Background As New SolidBrush(Me.CD_Change.Color)
                gr.FillRectangle(Background, New RectangleF(0, 0, previewSize.Width, previewSize.Height))
                gr.DrawImage(Me.Picon, 0, 0, previewSize.Width, previewSize.Height)
                gr.DrawImage(Me.Template, 0, 0, previewSize.Width, previewSize.Height)
            End Using
            If Not Preview Then
                Me.P_Original.Image = Me.Picon
                Me.P_Edited.Image = target
            End If
            target.Save(Me.tmpPath)
            'process pngquant
            Dim myProcess As New System.Diagnostics.Process()
            myProcess.StartInfo.FileName = Me.pngquant
            ' With ColorDepth 64 and tmpPath X.tmp, the arguments read "64" -o "X.tmp.png" --force
            ' --skip-if-larger "X.tmp", giving the colour count, the output file and the input
            ' last.
            myProcess.StartInfo.Arguments = """" & Me.ColorDepth & """ -o """ & tmpPath & ".png"" --force --skip-if-larger """ & tmpPath & """"
            myProcess.StartInfo.CreateNoWindow = True
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            myProcess.StartInfo.UseShellExecute = False
            myProcess.StartInfo.RedirectStandardError = True 'catch errors on stderror
            myProcess.Start()
            ' Stderr is read to the end before WaitForExit so the child cannot block on a full
            ' pipe; any text there is shown and the method returns, leaving the unquantized bitmap
            ' in P_Edited.
            Dim errorText As String = myProcess.StandardError.ReadToEnd
            If errorText <> "" Then
                MsgBox(errorText)
                myProcess.Dispose()
                Exit Sub
            End If
            myProcess.WaitForExit()
            If myProcess.HasExited Then
                Me.P_Edited.Image = My.Forms.FormMain.LoadImageFromFile(Me.tmpPath & ".png")
            End If
            myProcess.Dispose()
        Catch ex As Exception
            My.Forms.FormMain.WriteErrorLog("ConvertPicon", ex.ToString)
            MsgBox(Language.GetString("GetimageFail"), MsgBoxStyle.Critical, Language.GetString("Error"))
        End Try
    End Sub
#End Region
#Region "Change"
    Private Sub C_Template_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Template.SelectedIndexChanged
        RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
    End Sub

    Private Sub C_Source_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Source.SelectedIndexChanged
        ' Style takes the shown item text and becomes a folder name in PickRandomThumbnail's path.
        ' The size text comes from comparing that text with "HD", "SD" and "3D"; for example, a
        ' 220 by 132 setting gives "220:132".
        Me.Style = Me.C_Source.SelectedItem
        If Me.C_Source.SelectedItem = "HD" Then
            Me.TB_Size.Text = My.Settings.hdpiconsize.Width & ":" & My.Settings.hdpiconsize.Height
        ElseIf Me.C_Source.SelectedItem = "SD" Then
            Me.TB_Size.Text = My.Settings.sdpiconsize.Width & ":" & My.Settings.sdpiconsize.Height
        ElseIf Me.C_Source.SelectedItem = "3D" Then
            Me.TB_Size.Text = My.Settings.d3piconsize.Width & ":" & My.Settings.d3piconsize.Height
        End If
        PickRandomThumbnail()
        RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
    End Sub

    Private Sub C_SourceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_SourceType.SelectedIndexChanged
        ' Compares with the localized texts but stores the literals "HD" or "SD", so Type names
        ' the same folder in any language.
        If Me.C_SourceType.SelectedItem = Language.GetString("HD") Then
            Me.Type = "HD"
        ElseIf Me.C_SourceType.SelectedItem = Language.GetString("SD") Then
            Me.Type = "SD"
        End If
        PickRandomThumbnail()
        RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
    End Sub

    Private Sub C_ColorDepth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_ColorDepth.SelectedIndexChanged
        Select Case Me.C_ColorDepth.SelectedIndex
            Case 0
                Me.ColorDepth = 256
            Case 1
                Me.ColorDepth = 128
            Case 2
                Me.ColorDepth = 64
            Case 3
                Me.ColorDepth = 32
            Case 4
                Me.ColorDepth = 16
            Case 5
                Me.ColorDepth = 8
        End Select
        RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
    End Sub

    Private Sub C_Format_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Format.SelectedIndexChanged
        Select Case Me.C_Format.SelectedIndex
            Case 0
                Me.Format = System.Drawing.Imaging.ImageFormat.Png
                Me.Extension = "*.png"
        End Select
    End Sub

    Private Sub TB_Size_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Size.LostFocus
        ' A valid size resets the colour and re-renders; an invalid one turns the box red, shows a
        ' message and takes focus back so the user must correct it.
        If IsValidSizeText(CType(sender, TextBox).Text) Then
            CType(sender, TextBox).BackColor = Color.White
            RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
        Else
            CType(sender, TextBox).BackColor = Color.Red
            MsgBox(Language.GetString("WrongRes"), MsgBoxStyle.Information, Language.GetString("Confirmation"))
            CType(sender, TextBox).Focus()
        End If
    End Sub
#End Region
#Region "Events"
    Private Sub P_NextPicon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P_NextPicon.Click
        Me.PickRandomThumbnail()
        Me.RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
    End Sub

    Private Sub B_Convert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Convert.Click
        My.Forms.FormProgress.SelectType = "TSBackup"
        ' Convert must be True before Close so the closing handler keeps pngquant on disk; Opacity
        ' 0 hides the form, and FormLog's close button sets it back to 1.
        Me.Convert = True
        Me.Opacity = 0
        Me.Close()
        My.Forms.FormProgress.ShowDialog()
    End Sub

    ''' <summary>
    ''' A left click picks a colour and re-renders. A right click resets both the swatch and
    ''' CD_Change to transparent, because RenderPreview fills with CD_Change.Color, not the swatch
    ''' colour.
    ''' </summary>
    Private Sub P_Color_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles P_Color.Click
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                If Me.CD_Change.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.P_Color.BackColor = Me.CD_Change.Color
                    Me.RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
                End If
            Case Windows.Forms.MouseButtons.Right
                Me.P_Color.BackColor = Color.Transparent
                Me.CD_Change.Color = Color.Transparent
                Me.RenderPreview(Me.ThumbnailFile, Me.C_Template.SelectedItem & ".png", False)
        End Select
    End Sub
#End Region
#Region "public"
    Private Picon As Image
    Private Template As Image
    Public Convert As Boolean = False
    Private Language As System.Resources.ResourceManager
#End Region
End Class
