' Stand-in: the base of the plain stand-ins for the vendor's ActiveX controls, which are not to be
' had. A control that the Designer can initialise, with the OcxState that it sets (always Nothing).
Public Class AxStandIn
    Inherits Control
    Implements ISupportInitialize

    Public Property OcxState As AxHost.State

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

' Stand-in helper: opens a TIFF for writing, one strip, with the tags that the stand-ins share.
Friend Module TiffWriter
    Function CreateTiff(ByVal fileName As String, ByVal width As Integer, ByVal height As Integer, ByVal bitsPerSample As Integer, ByVal samplesPerPixel As Integer,
                        ByVal photometric As Photometric, ByVal compression As Compression, ByVal xRes As Single, ByVal yRes As Single, ByVal resUnit As ResUnit) As Tiff
        Dim tif As Tiff = Tiff.Open(fileName, "w")
        tif.SetField(TiffTag.IMAGEWIDTH, width)
        tif.SetField(TiffTag.IMAGELENGTH, height)
        tif.SetField(TiffTag.BITSPERSAMPLE, bitsPerSample)
        tif.SetField(TiffTag.SAMPLESPERPIXEL, samplesPerPixel)
        tif.SetField(TiffTag.PHOTOMETRIC, photometric)
        tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
        tif.SetField(TiffTag.COMPRESSION, compression)
        tif.SetField(TiffTag.ROWSPERSTRIP, height)
        tif.SetField(TiffTag.XRESOLUTION, xRes)
        tif.SetField(TiffTag.YRESOLUTION, yRes)
        tif.SetField(TiffTag.RESOLUTIONUNIT, resUnit)
        Return tif
    End Function
End Module
