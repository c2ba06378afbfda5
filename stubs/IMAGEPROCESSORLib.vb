' Stand-in for the vendor's ActiveX image processor (AxIMAGEPROCESSORLib), which is not to be had.
Namespace AxIMAGEPROCESSORLib
    Public Class AxImageProcessor
        Inherits AxStandIn

        ' Rewrites the TIFF file as a black-and-white CCITT Group 4 TIFF of the same resolution.
        Public Sub CompressTIFF(ByVal fileName As String)
            Dim width, height As Integer
            Dim xRes, yRes As Single
            Dim resUnit As ResUnit
            Dim raster() As Integer
            Using tif As Tiff = Tiff.Open(fileName, "r")
                width = tif.GetField(TiffTag.IMAGEWIDTH)(0).ToInt()
                height = tif.GetField(TiffTag.IMAGELENGTH)(0).ToInt()
                xRes = tif.GetField(TiffTag.XRESOLUTION)(0).ToFloat()
                yRes = tif.GetField(TiffTag.YRESOLUTION)(0).ToFloat()
                resUnit = tif.GetFieldDefaulted(TiffTag.RESOLUTIONUNIT)(0).ToInt()
                ReDim raster(width * height - 1)
                tif.ReadRGBAImageOriented(width, height, raster, BitMiracle.LibTiff.Classic.Orientation.TOPLEFT)
            End Using
            Using tif As Tiff = CreateTiff(fileName, width, height, 1, 1, Photometric.MINISWHITE, Compression.CCITTFAX4, xRes, yRes, resUnit)
                Dim row((width + 7) \ 8 - 1) As Byte
                For y As Integer = 0 To height - 1
                    Array.Clear(row, 0, row.Length)
                    For x As Integer = 0 To width - 1
                        ' A pixel is packed A, B, G, R from the top byte down; dark ones become black.
                        Dim p As Integer = raster(y * width + x)
                        If (p And &HFF) + ((p >> 8) And &HFF) + ((p >> 16) And &HFF) < 384 Then row(x \ 8) = row(x \ 8) Or (&H80 >> (x Mod 8))
                    Next
                    tif.WriteScanline(row, y)
                Next
            End Using
        End Sub
    End Class
End Namespace
