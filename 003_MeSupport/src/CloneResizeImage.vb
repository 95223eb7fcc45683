Module CloneResizeImage
    ''' <summary>
    ''' Returns a new bitmap holding the image scaled by the two factors; the source is not changed.
    ''' </summary>
    Public Function ToCloneResize(image As Bitmap, zoomFactorWidth As Double, zoomFactorHeight As Double) As Bitmap
        Dim nWidth As Integer = CInt(image.Width * zoomFactorWidth)
        Dim nHeight As Integer = CInt(image.Height * zoomFactorHeight)
        Dim bmpResized As New Bitmap(nWidth, nHeight)
        Using g As Graphics = Graphics.FromImage(bmpResized)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(image, 0, 0, nWidth, nHeight)
        End Using
        Return bmpResized
    End Function
End Module
