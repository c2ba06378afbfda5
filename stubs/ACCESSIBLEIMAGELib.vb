' Stand-in for the vendor's ActiveX imaging control (AxACCESSIBLEIMAGELib), which is not to be had.
Namespace AxACCESSIBLEIMAGELib
    Public Class AxAccessibleImageCtrl
        Inherits AxStandIn

        Public Property ComPict As Image
        Public Property PictureOriginalDPI As Integer

        ' Writes the picture as an uncompressed RGB TIFF at PictureOriginalDPI.
        Public Sub SaveToTIFF(ByVal fileName As String)
            Dim bmp As New Bitmap(ComPict)
            Using tif As Tiff = CreateTiff(fileName, bmp.Width, bmp.Height, 8, 3, Photometric.RGB, Compression.NONE,
                                           PictureOriginalDPI, PictureOriginalDPI, ResUnit.INCH)
                Dim row(bmp.Width * 3 - 1) As Byte
                For y As Integer = 0 To bmp.Height - 1
                    For x As Integer = 0 To bmp.Width - 1
                        Dim c As Color = bmp.GetPixel(x, y)
                        row(3 * x) = c.R
                        row(3 * x + 1) = c.G
                        row(3 * x + 2) = c.B
                    Next
                    tif.WriteScanline(row, y)
                Next
            End Using
        End Sub
    End Class
End Namespace
