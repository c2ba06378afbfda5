' Drives the form as the program makes it, through its own controls, on KES files that each test
' makes for the stand-ins. No test reaches a MessageBox.
Public Class FormTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own random folder under the
    ''' temp path and shares no KES file or page.tif with another.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        ' The folder must exist before it becomes the working directory, because MakeKes writes
        ' page.tif there by a relative name.
        Directory.CreateDirectory(dir)
        ' The form writes its temporary TIFF to the working directory.
        Environment.CurrentDirectory = dir
    End Sub

    ' A ZIP archive with an entry a page: N.cpc a PNG picture, N.tif an uncompressed 200-DPI TIFF.
    Private Function MakeKes(ByVal fileName As String, ParamArray entryNames() As String) As String
        ' A 40 by 20 white picture with a black 10 by 10 square at (5, 5): pixel (8, 8) falls
        ' inside the square and (30, 15) outside it, which is what KeepsPicture checks.
        Dim bmp As New Bitmap(40, 20)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 5, 5, 10, 10)
        End Using
        Dim png As New MemoryStream()
        bmp.Save(png, Imaging.ImageFormat.Png)
        Dim image As New AxACCESSIBLEIMAGELib.AxAccessibleImageCtrl()
        image.ComPict = bmp
        image.PictureOriginalDPI = 200
        ' Written at 200 DPI, so a page that keeps 200 DPI can be told apart from a converted page
        ' at 300 DPI.
        image.SaveToTIFF("page.tif")
        ' The parameter is reused for the full path; a name with a folder, such as sub\b.kes, gets
        ' that folder made first.
        fileName = Path.Combine(dir, fileName)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        Using archive As New ZipArchive(File.Create(fileName), ZipArchiveMode.Create)
            For Each entryName As String In entryNames
                ' Each entry's bytes follow its ending: .cpc gets the PNG, .tif the TIFF just
                ' written, and any other ending the single byte 65, a page without a text picture.
                Dim data As Byte() = If(entryName.EndsWith(".cpc"), png.ToArray(), If(entryName.EndsWith(".tif"), File.ReadAllBytes("page.tif"), {65}))
                Using entry As Stream = archive.CreateEntry(entryName).Open()
                    entry.Write(data, 0, data.Length)
                End Using
            Next
        End Using
        Return fileName
    End Function

    Private Shared Function Entries(ByVal fileName As String) As Dictionary(Of String, Byte())
        Using archive As New ZipArchive(File.OpenRead(fileName))
            ' Keyed by entry name, so a test can compare each page's bytes before and after a run;
            ' ToDictionary throws on a repeated name.
            Return archive.Entries.ToDictionary(Function(e) e.Name, Function(e) New BinaryReader(e.Open()).ReadBytes(CInt(e.Length)))
        End Using
    End Function

    Private Shared Function TiffField(ByVal data As Byte(), ByVal tag As TiffTag) As Integer
        ' Reads the TIFF from memory, with no temporary file, and returns only the tag's first
        ' value as an integer.
        Using tif As Tiff = Tiff.ClientOpen("page", "r", New MemoryStream(data), New TiffStream())
            Return tif.GetField(tag)(0).ToInt()
        End Using
    End Function

    ' Whether the pixel inside the picture's black square is black and one outside it white.
    Private Shared Function KeepsPicture(ByVal tiff As Byte()) As Boolean
        ' Decoded through GDI+; the pixel inside the square must have red 0 and the one outside
        ' red 255, so a page that was only renamed or blanked fails.
        Dim bmp As New Bitmap(New MemoryStream(tiff))
        Return bmp.GetPixel(8, 8).R = 0 AndAlso bmp.GetPixel(30, 15).R = 255
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        ' Searches nested containers too; indexing the empty result throws, so a missing or
        ' renamed control fails the test at once.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function LastStatus(ByVal form As Form) As String
        Dim lines As String() = Ctl(Of TextBox)(form, "tbxStatus").Lines
        ' The status box gathers lines across the run; the last line holds the result message.
        Return lines(lines.Length - 1)
    End Function

    ' Shows a new form, sets the options and the path, and clicks OK. With browseFirst, the run's
    ' first status also clicks Browse for a Folder and closes its dialog before Cancel is clicked.
    Private Shared Function Run(ByVal path As String, ByVal compress As Boolean, Optional ByVal subDirs As Boolean = True,
                                Optional ByVal cancelOnFirstFile As Boolean = False, Optional ByVal browseFirst As Boolean = False) As Form
        Dim form As New UpdateKES.frmUpdateKES()
        form.Show()
        Dim btnOK As Button = Ctl(Of Button)(form, "btnOK")
        If cancelOnFirstFile Then
            ' Fires on every status change, but the guard below acts only while OK reads &Cancel
            ' and is enabled, that is, while files are being processed.
            AddHandler Ctl(Of TextBox)(form, "tbxStatus").TextChanged,
                Sub()
                    If btnOK.Text <> "&Cancel" OrElse Not btnOK.Enabled Then Return
                    If browseFirst Then
                        ' The browse dialog is modal, so its PerformClick blocks; after 200 ms the
                        ' timer closes the form opened last, the dialog, and the click returns.
                        Dim closer As New Timer() With {.Interval = 200}
                        AddHandler closer.Tick, Sub()
                                                    closer.Stop()
                                                    Application.OpenForms(Application.OpenForms.Count - 1).Close()
                                                End Sub
                        closer.Start()
                        Ctl(Of Button)(form, "btnBrowseFolder").PerformClick()
                    End If
                    ' The caption is checked again after the browse click, which must leave it at
                    ' &Cancel for the click to cancel.
                    If btnOK.Text = "&Cancel" Then btnOK.PerformClick()
                End Sub
        End If
        ' Options and path must be set before OK; the callers read the status as soon as Run
        ' returns, so the run is expected to finish inside the click.
        Ctl(Of CheckBox)(form, "cbxCompress").Checked = compress
        Ctl(Of CheckBox)(form, "cbxSub").Checked = subDirs
        Ctl(Of TextBox)(form, "tbxIn").Text = path
        btnOK.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub StartOpensWithBothOptionsChecked()
        Dim form As New UpdateKES.frmUpdateKES()
        form.Show()
        Assert.Equal("UpdateKES", form.Text)
        Assert.True(Ctl(Of CheckBox)(form, "cbxCompress").Checked)
        Assert.True(Ctl(Of CheckBox)(form, "cbxSub").Checked)
    End Sub

    <Fact>
    Public Sub UpdateFileTurnsCPCInto300DpiTiffOnceThenDoneCloses()
        ' Compression is off: 1.cpc must be converted, 2.tif is uncompressed but must stay as it
        ' is, and 3.txt has no text picture.
        Dim kes As String = MakeKes("a.kes", "1.cpc", "2.tif", "3.txt")
        Dim before As Dictionary(Of String, Byte()) = Entries(kes)
        Dim form As Form = Run(kes, False)
        Assert.Equal("The specified file was updated.", LastStatus(form))
        Dim after As Dictionary(Of String, Byte()) = Entries(kes)
        ' The CPC page comes back under the same number with a .tif ending.
        Assert.Equal({"1.tif", "2.tif", "3.txt"}, after.Keys)
        Assert.Equal(300, TiffField(after("1.tif"), TiffTag.XRESOLUTION))
        Assert.True(KeepsPicture(after("1.tif")))
        Assert.Equal(before("2.tif"), after("2.tif"))
        Assert.Equal(before("3.txt"), after("3.txt"))

        Dim btnOK As Button = Ctl(Of Button)(form, "btnOK")
        Assert.Equal("&Done", btnOK.Text)
        btnOK.PerformClick()
        Assert.True(form.IsDisposed)

        ' With no CPC page left, a second run changes nothing.
        Assert.Equal("No change was made to the specified file.", LastStatus(Run(kes, False)))
    End Sub

    <Fact>
    Public Sub UpdateFolderCountsSubfoldersOnlyWhenAskedAndSkipsFilesThatDoNotOpen()
        MakeKes("a.kes", "1.cpc")
        MakeKes(Path.Combine("sub", "b.kes"), "1.cpc")
        File.WriteAllText(Path.Combine(dir, "bad.kes"), "not an archive")
        ' Without subfolders only a.kes is inspected, and bad.kes, which does not open, is not
        ' counted; with subfolders, sub\b.kes is inspected and updated, while a.kes, converted
        ' already, is inspected but unchanged.
        Dim form As Form = Run(dir, False, False)
        Assert.Equal("1 files were updated. 1 files were inspected.", LastStatus(form))
        Assert.Equal("&Done", Ctl(Of Button)(form, "btnOK").Text)
        Assert.Equal("1 files were updated. 2 files were inspected.", LastStatus(Run(dir, False, True)))
    End Sub

    <Fact>
    Public Sub CancelStopsAfterTheCurrentFile()
        MakeKes("a.kes", "1.cpc")
        MakeKes("b.kes", "1.cpc")
        ' Cancel is clicked at the first status, so a.kes is finished and b.kes is never
        ' inspected; OK then reads &OK and is enabled again.
        Dim form As Form = Run(dir, False, True, True)
        Assert.Equal("1 files were updated. 1 files were inspected.", LastStatus(form))
        Dim btnOK As Button = Ctl(Of Button)(form, "btnOK")
        Assert.Equal("&OK", btnOK.Text)
        Assert.True(btnOK.Enabled)

        ' A browse click while the folder runs leaves Cancel in force.
        Assert.EndsWith(" 1 files were inspected.", LastStatus(Run(dir, False, True, True, True)))

        ' Cancel on one file: the file is finished and Done closes the window.
        form = Run(MakeKes("c.kes", "1.cpc"), False, True, True)
        Assert.Equal("The specified file was updated.", LastStatus(form))
        btnOK = Ctl(Of Button)(form, "btnOK")
        Assert.Equal("&Done", btnOK.Text)
        btnOK.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub CompressImagesMakesAnUncompressedTiffGroup4Once()
        Dim kes As String = MakeKes("a.kes", "1.tif")
        Dim before As Byte() = Entries(kes)("1.tif")
        ' Without the compress option an uncompressed TIFF page is left byte for byte.
        Assert.Equal("No change was made to the specified file.", LastStatus(Run(kes, False)))
        Assert.Equal(before, Entries(kes)("1.tif"))

        Assert.Equal("The specified file was updated.", LastStatus(Run(kes, True)))
        Dim after As Byte() = Entries(kes)("1.tif")
        ' With it, the page becomes Group 4 and keeps its 200 DPI and its picture.
        Assert.Equal(Compression.CCITTFAX4, TiffField(after, TiffTag.COMPRESSION))
        Assert.Equal(200, TiffField(after, TiffTag.XRESOLUTION))
        Assert.True(KeepsPicture(after))

        ' A page that is already compressed is not compressed again.
        Assert.Equal("No change was made to the specified file.", LastStatus(Run(kes, True)))
    End Sub
End Class
