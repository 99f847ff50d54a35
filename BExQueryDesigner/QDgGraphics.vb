' Draws images through colour matrices for transparency or grey effects, builds a diagonal blend
' of two bitmaps, and underlines text with a tiled zigzag texture whose colour depends on the
' message type. All matrix draws go through one shared ImageAttributes object: each call sets its
' matrix and then draws with it. The diagonal blend and the text overload both build on the
' lower-level draw routines. A DPI check sorts a Graphics surface into a font size category.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Friend Class QDgGraphics
    ''' <summary>
    ''' In a GDI+ ColorMatrix, row i gives the weight of input channel i (R, G, B, A, then a
    ''' constant term) in each output column, so this matrix leaves every pixel unchanged.
    ''' </summary>
    Private Shared sIdentityMatrixItems As Single()() = New Single(4)() {New Single() {1, 0, 0, 0, 0}, _
                                                                         New Single() {0, 1, 0, 0, 0}, _
                                                                         New Single() {0, 0, 1, 0, 0}, _
                                                                         New Single() {0, 0, 0, 1, 0}, _
                                                                         New Single() {0, 0, 0, 0, 1}}
    ''' <summary>
    ''' Scales only alpha, to 0.4 (light), 0.6 (medium) or 0.7 (dark) in the next two matrices; for
    ''' example, an opaque pixel (alpha 255) drawn with this matrix ends up at about 102.
    ''' </summary>
    Private Shared sSemitransparentLightMatrixItems As Single()() = New Single(4)() {New Single() {1, 0, 0, 0, 0}, _
                                                                                     New Single() {0, 1, 0, 0, 0}, _
                                                                                     New Single() {0, 0, 1, 0, 0}, _
                                                                                     New Single() {0, 0, 0, 0.4F, 0}, _
                                                                                     New Single() {0, 0, 0, 0, 1}}
    Private Shared sSemitransparentMediumMatrixItems As Single()() = New Single(4)() {New Single() {1, 0, 0, 0, 0}, _
                                                                                      New Single() {0, 1, 0, 0, 0}, _
                                                                                      New Single() {0, 0, 1, 0, 0}, _
                                                                                      New Single() {0, 0, 0, 0.6F, 0}, _
                                                                                      New Single() {0, 0, 0, 0, 1}}
    Private Shared sSemitransparentDarkMatrixItems As Single()() = New Single(4)() {New Single() {1, 0, 0, 0, 0}, _
                                                                                    New Single() {0, 1, 0, 0, 0}, _
                                                                                    New Single() {0, 0, 1, 0, 0}, _
                                                                                    New Single() {0, 0, 0, 0.7F, 0}, _
                                                                                    New Single() {0, 0, 0, 0, 1}}
    ''' <summary>
    ''' Each output channel gets the same sum 0.4R + 0.6G + 0.3B, which makes the pixel grey, and
    ''' alpha is scaled to 0.8.
    ''' </summary>
    Private Shared sGreyscaleMatrixItems As Single()() = New Single(4)() {New Single() {0.4F, 0.4F, 0.4F, 0.0F, 0}, _
                                                                          New Single() {0.6F, 0.6F, 0.6F, 0.0F, 0}, _
                                                                          New Single() {0.3F, 0.3F, 0.3F, 0.0F, 0}, _
                                                                          New Single() {0.0F, 0.0F, 0.0F, 0.8F, 0}, _
                                                                          New Single() {0, 0, 0, 0, 1}}
    Private Shared sIdentityMatrix As ColorMatrix = New ColorMatrix(sIdentityMatrixItems)
    Private Shared sSemitransparentLightMatrix As ColorMatrix = New ColorMatrix(sSemitransparentLightMatrixItems)
    Private Shared sSemitransparentMediumMatrix As ColorMatrix = New ColorMatrix(sSemitransparentMediumMatrixItems)
    Private Shared sSemitransparentDarkMatrix As ColorMatrix = New ColorMatrix(sSemitransparentDarkMatrixItems)
    Private Shared sGreyscaleMatrix As ColorMatrix = New ColorMatrix(sGreyscaleMatrixItems)
    ''' <summary>
    ''' Shared by every call, so the matrix last set stays in place; an iModifier value not listed
    ''' below reuses the previous call's matrix.
    ''' </summary>
    Private Shared sImageAttributes As New ImageAttributes

    Shared Sub DrawImageModified(ByVal iG As Graphics, ByVal iModifier As QDeImageModifier, ByVal iImage As Image, ByVal iPosition As Rectangle)
        Select Case iModifier
            Case QDeImageModifier.Unmodified
                sImageAttributes.SetColorMatrix(sIdentityMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            Case QDeImageModifier.SemitransparentLight
                sImageAttributes.SetColorMatrix(sSemitransparentLightMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            Case QDeImageModifier.SemitransparentMedium
                sImageAttributes.SetColorMatrix(sSemitransparentMediumMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            Case QDeImageModifier.SemitransparentDark
                sImageAttributes.SetColorMatrix(sSemitransparentDarkMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
            Case QDeImageModifier.Greyscale
                sImageAttributes.SetColorMatrix(sGreyscaleMatrix, ColorMatrixFlag.Default, ColorAdjustType.Bitmap)
        End Select
        ' The source rectangle starts at the image's top-left corner and has the destination's
        ' pixel size, so the image is clipped rather than scaled when the sizes differ.
        iG.DrawImage(iImage, iPosition, 0, 0, iPosition.Width, iPosition.Height, GraphicsUnit.Pixel, sImageAttributes)
    End Sub

    Shared Sub DrawImageModified(ByVal iG As Graphics, ByVal iModifier As QDeImageModifier, ByVal iImage As Image, ByVal iX As Integer, ByVal iY As Integer)
        ' Uses the image's own size, so the whole image is drawn without scaling.
        Dim lRect As Rectangle = New Rectangle(iX, iY, iImage.Width, iImage.Height)
        DrawImageModified(iG, iModifier, iImage, lRect)
    End Sub

    Shared Function CreateDiagonalOverlay(ByVal iImage1 As Bitmap, ByVal iImage2 As Bitmap, ByVal iWithSeparator As Boolean) As Bitmap
        ' The result takes iImage1's size, but the loops below use iImage2's coordinates, so
        ' iImage2 must fit inside iImage1.
        Dim lResult As Bitmap = New Bitmap(iImage1.Width, iImage1.Height)
        Dim lG As Graphics = Graphics.FromImage(lResult)
        ' Background: iImage1 at 0.7 alpha, so the copied triangle stands out against it.
        DrawImageModified(lG, QDeImageModifier.SemitransparentDark, iImage1, 0, 0)
        lG.Dispose()
        For lY1 As Integer = 0 To iImage2.Height - 1
            ' Start of the anti-diagonal for this row; with width 16, row 0 copies only x=15 and
            ' row 15 copies x=0 to 15, which fills the lower-right triangle.
            Dim lX1 As Integer = iImage2.Width - lY1 - 1
            For lX2 As Integer = lX1 To iImage2.Width - 1
                Dim lColor As Color = iImage2.GetPixel(lX2, lY1)
                lResult.SetPixel(lX2, lY1, lColor)
            Next
            ' The first and last rows are skipped; otherwise a window-coloured pixel is set on the
            ' diagonal edge with a dark pixel to its left, drawing a two-tone separator line.
            If iWithSeparator AndAlso lY1 > 0 AndAlso lY1 < iImage2.Height - 1 Then
                lResult.SetPixel(lX1, lY1, SystemColors.Window)
                lResult.SetPixel(lX1 - 1, lY1, SystemColors.ControlDarkDark)
            End If
        Next
        Return lResult
    End Function

    ' Drawing Message Lines
    Private Shared MessageColors() As Color = New Color() {Color.Transparent, Color.Blue, Color.Orange, Color.Red, Color.Black}
    Private Shared Function GetMessageTexture(ByVal iMessageType As QDeMessageType) As TextureBrush
        ' Indexed by the message type's numeric value and filled lazily; each brush is built once
        ' and kept for the life of the process.
        Static sTextures(5) As TextureBrush
        If sTextures(iMessageType) Is Nothing Then
            Dim lColor As Color = MessageColors(iMessageType)
            ' A 4x3 tile with one coloured pixel per row at x=1, then x=0 and x=2, then x=3, which
            ' tiles into a 3-pixel-high zigzag.
            Dim lTextureBmp As Bitmap = New Bitmap(4, 3, Imaging.PixelFormat.Format32bppArgb)

            ' SEA color management -> reducing alpha channel leads to different brightness
            ' -> drop anti-aliasing
            lTextureBmp.SetPixel(0, 0, Color.Transparent)
            lTextureBmp.SetPixel(1, 0, lColor)
            lTextureBmp.SetPixel(2, 0, Color.Transparent)
            lTextureBmp.SetPixel(3, 0, Color.Transparent)
            lTextureBmp.SetPixel(0, 1, lColor)
            lTextureBmp.SetPixel(1, 1, Color.Transparent)
            lTextureBmp.SetPixel(2, 1, lColor)
            lTextureBmp.SetPixel(3, 1, Color.Transparent)
            lTextureBmp.SetPixel(0, 2, Color.Transparent)
            lTextureBmp.SetPixel(1, 2, Color.Transparent)
            lTextureBmp.SetPixel(2, 2, Color.Transparent)
            lTextureBmp.SetPixel(3, 2, lColor)

            ' WrapMode.Tile repeats the 4x3 pattern across any width.
            sTextures(iMessageType) = New TextureBrush(lTextureBmp, WrapMode.Tile)
        End If
        Return sTextures(iMessageType)
    End Function

    Shared Sub DrawMessageLine(ByVal iGraphics As Graphics, ByVal iMessageType As QDeMessageType, _
                               ByVal iX As Integer, ByVal iY As Integer, ByVal iWidth As Integer)
        ' Zero or negative width draws nothing; this also avoids creating a zero-width Bitmap.
        If iWidth > 0 Then
            Dim lMessageTexture As TextureBrush = GetMessageTexture(iMessageType)
            ' The texture is painted into a bitmap at origin 0,0, so the zigzag always starts in
            ' the same phase whatever iX is.
            Dim lImage As Bitmap = New Bitmap(iWidth, 3, Imaging.PixelFormat.Format32bppArgb)
            Dim lG As Graphics = Graphics.FromImage(lImage)
            lG.FillRectangle(lMessageTexture, 0, 0, lImage.Width, lImage.Height)
            lG.Dispose()
            iGraphics.DrawImageUnscaled(lImage, iX, iY)
            lImage.Dispose()
        End If
    End Sub

    Shared Sub DrawMessageLine(ByVal iGraphics As Graphics, ByVal iMessageType As QDeMessageType, _
                               ByVal iTextRectangle As Rectangle, _
                               ByVal iText As String, ByVal iFont As Font, _
                               ByVal iVerticalAlignment As QDeVerticalAlignment)
        ' Each LF-separated line gets its own underline.
        Dim lTextLines() As String = iText.Split(Char.Parse(vbLf))
        Dim lTextRectangle As New PointF
        Dim lCurText As String
        ' Measuring the whole text gives the height of all lines together, which sets the vertical
        ' start.
        Dim lCurSize As SizeF = iGraphics.MeasureString(iText, iFont) ' only for Height
        lTextRectangle.X = iTextRectangle.X
        Select Case iVerticalAlignment
            Case QDeVerticalAlignment.Top
                lTextRectangle.Y = 0
            Case QDeVerticalAlignment.Middle
                ' Example: a rectangle of height 20 and text of height 14 give (20-14)/2-1.4 =
                ' 1.6.
                lTextRectangle.Y = (iTextRectangle.Height - lCurSize.Height) / 2 - 1.4F
            Case QDeVerticalAlignment.Bottom
                lTextRectangle.Y = iTextRectangle.Height - (lCurSize.Height)
        End Select
        lTextRectangle.Y += iTextRectangle.Top
        For Each lCurText In lTextLines
            lCurSize = iGraphics.MeasureString(lCurText, iFont)
            ' Moves down by the line's height before drawing, so the zigzag sits just under each
            ' line; continuing the example, 1.6 + 14 - 1.4 = 14.2 rounds to 14 above Top.
            lTextRectangle.Y += lCurSize.Height - 1.4F
            ' Capped at the rectangle's width so the zigzag never runs past the text area.
            DrawMessageLine(iGraphics, iMessageType, _
                            CInt(lTextRectangle.X), CInt(lTextRectangle.Y), CInt(Math.Min(lCurSize.Width, CSng(iTextRectangle.Width))))
        Next
    End Sub

    Shared ReadOnly Property FontSizeType(ByVal iGraphics As Graphics) As QDeFontSizeType
        Get
            ' Every branch below overwrites Nil, so Nil is never returned.
            Dim lFontSizeType As QDeFontSizeType = QDeFontSizeType.Nil
            Dim lDpi As Single = iGraphics.DpiX
            If lDpi = 96 Then ' hundred percent
                lFontSizeType = QDeFontSizeType.Small
            ElseIf lDpi = 120 Then ' hundred and 25 percent
                lFontSizeType = QDeFontSizeType.Large
            Else
                lFontSizeType = QDeFontSizeType.Custom
            End If
            Return lFontSizeType
        End Get
    End Property

End Class
