' Shows a drop-down list whose rows each pair a small picture with a caption. The constructor
' scales each resource picture into one fixed-size image list keyed by its caption, then fills the
' items from those keys in the same order, so an item's index is also its image's index. The
' owner-draw handlers rely on that match: measuring gives each row the image size, and drawing
' paints the image at the left and the caption beside it.
Imports System.Drawing
Imports System.Windows.Forms
Public Class ComboMeter
    Inherits ComboBox

    Private ImageList1 As New ImageList

    ' (1) set Image size
    Public Sub New()
        ' Must be set before any image is added, because addToImageList reads this size to scale
        ' each picture.
        ImageList1.ImageSize = New Size(70, 25)
        addToImageList("Ambra 100W", My.Resources._2Meter_Ambra)
        addToImageList("Classic 100W", My.Resources._2Meter_Classic)
        addToImageList("Ambra 100W", My.Resources._1Meter_Ambra)
        addToImageList("Classic 100W", My.Resources._1Meter_Classic)
        addToImageList("Digital Ambra", My.Resources.Pannello_Digitale)
        addToImageList("Ambra 200W", My.Resources._2Meter_Ambra_200)
        addToImageList("Ambra 200W", My.Resources._1Meter_Ambra_200)
        ' Captions repeat, so items are taken from the keys by position rather than by distinct
        ' name, giving one item per image.
        Dim str(ImageList1.Images.Count - 1) As String
        For i As Integer = 0 To ImageList1.Images.Count - 1
            str(i) = ImageList1.Images.Keys.Item(i).ToString
        Next
        Items.AddRange(str)
        DropDownStyle = ComboBoxStyle.DropDownList
        ' // 描画方法をOnwerDrawVariableにする。
        DrawMode = DrawMode.OwnerDrawVariable
        ' (3)項目の高さをイメージに合わせる
        ItemHeight = ImageList1.ImageSize.Height
        ' (4)幅もイメージに合わせる
        Width = ImageList1.ImageSize.Width + 90
        ' (5)表示する項目数を Imagelist に登録されている数に
        MaxDropDownItems = ImageList1.Images.Count
    End Sub

    ''' <summary>
    ''' Scales the picture to the list height while keeping its proportions and centres it across
    ''' the list width; e.g. a 100×50 picture becomes 50 wide, drawn from x = 10, while one more
    ''' than 2.8 times wider than tall gets a negative offset and loses its sides.
    ''' </summary>
    Private Sub addToImageList(ByVal text As String, ByVal img As Image)
        Dim origBitmap As Bitmap = New Bitmap(img)

        ' The width that keeps the picture's proportions at the list's height
        Dim resizedWidth As Single = CSng((origBitmap.Width * ImageList1.ImageSize.Height) / origBitmap.Height)

        ' Create new Bitmap for resized image
        Dim dest As Bitmap = New Bitmap(ImageList1.ImageSize.Width, ImageList1.ImageSize.Height)

        ' Create Graphics object to draw on new Bitmap 
        Dim canvas As Graphics = Graphics.FromImage(dest)

        ' Draw original bitmap to New Bitmap
        canvas.DrawImage(origBitmap, (ImageList1.ImageSize.Width - resizedWidth) / 2, 0, resizedWidth + 1, dest.Height + 1)
        ImageList1.Images.Add(text, dest)

        ' Clean up object
        canvas.Dispose()
        origBitmap.Dispose()
    End Sub

    ' (2) get each item from ImageList
    Private Sub ComboMeter_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles Me.DrawItem
        ' An index of -1 means there is no item to paint, and the image list cannot be indexed
        ' with it.
        If e.Index <> -1 Then
            e.DrawBackground()
            e.Graphics.DrawImage(ImageList1.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
            e.Graphics.DrawString(" " & Items.Item(e.Index).ToString, Me.Font, Brushes.Black, New RectangleF(ImageList1.ImageSize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            e.DrawFocusRectangle()
        End If
    End Sub

    ' (3)項目の幅と高さをイメージに合わせる
    Private Sub ComboMeter_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs) Handles Me.MeasureItem
        e.ItemHeight = ImageList1.ImageSize.Height
        e.ItemWidth = ImageList1.ImageSize.Width
    End Sub

End Class
