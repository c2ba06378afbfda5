' Stand-in for the vendor's ActiveX document-file library (AxFILESYSTEMLib, FILESYSTEMLib), which is
' not to be had. A KES file here is a ZIP archive with one entry a page, named by its page number:
' N.cpc holds a CPC-coded text picture (coded here as a PNG image), N.tif a TIFF text picture, any
' other ending a page without a text picture. Pages count from 1, in number order.
Namespace AxFILESYSTEMLib
    Public Class AxPageManager
        Inherits AxStandIn

        ' Reads the whole archive into memory; Nothing for a file that is not such an archive.
        Public Function OpenFile(ByVal fileName As String, ByVal bReadOnly As Boolean, ByVal password As String) As FILESYSTEMLib.KESIFILE
            Dim kesFile As New FILESYSTEMLib.KESIFILE()
            Try
                Using archive As New ZipArchive(File.OpenRead(fileName))
                    For Each entry As ZipArchiveEntry In archive.Entries
                        Dim kesPage As New FILESYSTEMLib.PAGE()
                        kesPage.Number = Integer.Parse(Path.GetFileNameWithoutExtension(entry.Name))
                        kesPage.Extension = Path.GetExtension(entry.Name)
                        kesPage.Data = New BinaryReader(entry.Open()).ReadBytes(CInt(entry.Length))
                        kesFile.RootSection.Pages.List.Add(kesPage)
                    Next
                End Using
            Catch ex As Exception When TypeOf ex Is InvalidDataException OrElse TypeOf ex Is FormatException
                Return Nothing
            End Try
            kesFile.RootSection.Pages.List.Sort(Function(a, b) a.Number.CompareTo(b.Number))
            Return kesFile
        End Function

        ' Rewrites the archive compactly: pages in order, every entry compressed.
        Public Sub DefragmentFile(ByVal fileName As String)
            OpenFile(fileName, False, "").Save(fileName, CompressionLevel.Optimal)
        End Sub
    End Class
End Namespace

Namespace FILESYSTEMLib
    Public Class KESIFILE
        Public Property TempFileName As String
        Public ReadOnly Property RootSection As New SECTION()

        ' Writes every page back to TempFileName, entries stored uncompressed.
        Public Sub Flush()
            Save(TempFileName, CompressionLevel.NoCompression)
        End Sub

        Public Sub Close()
            RootSection.Pages.List.Clear()
        End Sub

        Friend Sub Save(ByVal fileName As String, ByVal level As CompressionLevel)
            Using archive As New ZipArchive(File.Create(fileName), ZipArchiveMode.Create)
                For Each kesPage As PAGE In RootSection.Pages.List
                    Using entry As Stream = archive.CreateEntry(kesPage.Number & kesPage.Extension, level).Open()
                        entry.Write(kesPage.Data, 0, kesPage.Data.Length)
                    End Using
                Next
            End Using
        End Sub
    End Class

    Public Class SECTION
        Public ReadOnly Property Pages As New PAGECOLLECTION()
    End Class

    Public Class PAGECOLLECTION
        Friend ReadOnly List As New List(Of PAGE)

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' 1-based.
        Public Function Item(ByVal index As Integer) As PAGE
            Return List(index - 1)
        End Function
    End Class

    Public Class PAGE
        Friend Number As Integer
        Friend Extension As String
        Friend Data As Byte()

        Public ReadOnly Property ContainsTextPicture As Boolean
            Get
                Return TextPictureIsCPC OrElse Extension = ".tif"
            End Get
        End Property

        Public ReadOnly Property TextPictureIsCPC As Boolean
            Get
                Return Extension = ".cpc"
            End Get
        End Property

        ' Whether the TIFF text picture carries a compression other than none.
        Public ReadOnly Property TextPictureIsCompressed As Boolean
            Get
                Using tif As Tiff = Tiff.ClientOpen("page", "r", New MemoryStream(Data), New TiffStream())
                    Return tif.GetFieldDefaulted(TiffTag.COMPRESSION)(0).ToInt() <> Compression.NONE
                End Using
            End Get
        End Property

        Public Function DecompressCPCTextBitmapToPicture() As Image
            Return Image.FromStream(New MemoryStream(Data))
        End Function

        ' Makes the TIFF file the page's text picture.
        Public Sub CopyTextPictureToPage(ByVal tiffFileName As String, ByVal bReplace As Boolean)
            Data = File.ReadAllBytes(tiffFileName)
            Extension = ".tif"
        End Sub

        Public Sub CopyTextPictureToFile(ByVal tiffFileName As String)
            File.WriteAllBytes(tiffFileName, Data)
        End Sub
    End Class
End Namespace
