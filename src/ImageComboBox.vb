''' <summary>
''' Draws the ComboBox entries itself, putting each ImageItem's image from the ImageList before its
''' text. Owner drawing is turned on in the constructor so that OnDrawItem runs for every entry.
''' Entries that are not ImageItem objects, and the edit area, fall back to plain text.
''' </summary>
Public Class ImageComboBox
    Inherits ComboBox
    Private ItemImages As New ImageList

    Public Property ImageList() As ImageList
        Get
            Return ItemImages
        End Get
        Set(ByVal Value As ImageList)
            ItemImages = Value
        End Set
    End Property

    ' Init
    Public Sub New()
        MyBase.New()
        ' OwnerDrawFixed gives every entry the same height and sends all drawing to OnDrawItem.
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    ' OnDrawItem
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)

        e.DrawBackground()                ' dessine le Backgrouds ComboBox
        e.DrawFocusRectangle()

        Dim Item As ImageItem
        Dim ImageSize As Size = ItemImages.ImageSize
        Dim ItemRect As Rectangle = e.Bounds
        Dim TextBrush As New SolidBrush(e.ForeColor)

        Try
            ' The cast throws for entries that are not ImageItem, and Items(-1) throws for the
            ' edit area; the Catch handles both.
            Item = CType(Items(e.Index), ImageItem)

            Select Case Item.ImageIndex
                Case -1
                    e.Graphics.DrawString(Item.Text, e.Font, TextBrush, ItemRect.Left, ItemRect.Top)
                Case Else
                    ImageList.Draw(e.Graphics, ItemRect.Left, ItemRect.Top + 1, Item.ImageIndex)
                    ' Text starts two pixels past the image width, so with 16-pixel images it
                    ' begins at Left + 18.
                    e.Graphics.DrawString(Item.Text, e.Font, TextBrush, ItemRect.Left + ImageSize.Width + 2, ItemRect.Top)
            End Select

        Catch ex As Exception
            Select Case e.Index
                Case -1
                    ' Index -1 means no entry, so the control's own Text is drawn.
                    e.Graphics.DrawString(Text, e.Font, TextBrush, ItemRect.Left, ItemRect.Top)
                Case Else
                    e.Graphics.DrawString(Items(e.Index).ToString(), e.Font, TextBrush, ItemRect.Left, ItemRect.Top)
            End Select
        End Try
        TextBrush.Dispose()

        MyBase.OnDrawItem(e)

    End Sub

End Class

' An entry of ImageComboBox: its text and the index of its image in the ImageList.
Public Class ImageItem
    Public Text As String
    Public ImageIndex As Integer = -1

    Public Sub New()
    End Sub

    Public Sub New(ByVal Text As String, ByVal ImageIndex As Integer)
        Me.Text = Text
        Me.ImageIndex = ImageIndex
    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
