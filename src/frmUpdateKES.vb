' Updates a chosen .kes file, or every .kes file in a folder and, if the box is checked, in its
' subfolders. Each page whose text picture is CPC-encoded is decoded and stored back as TIFF. When
' compression is checked, an uncompressed TIFF picture is also compressed. One button drives the
' run through its caption: OK starts a run, Cancel sets a flag that the loops check between files,
' and any other caption closes the form. The run stays on the UI thread, and ShowStatus pumps
' messages, which is how a Cancel click arrives mid-run.
Imports FILESYSTEMLib
Imports ACCESSIBLEIMAGELib
Imports System.IO
Imports IMAGEPROCESSORLib

Public Class frmUpdateKES


    ''' <summary>
    ''' Set by a Cancel click, or by choosing Cancel in an error box. The loops test it after each
    ''' file and each subfolder.
    ''' </summary>
    Private bCancel As Boolean = False
    ''' <summary>
    ''' Reset at the start of each run. Seen counts files that opened and finished without error;
    ''' changed counts those that were rewritten.
    ''' </summary>
    Private nFilesSeen As Integer = 0
    Private nFilesChanged As Integer = 0

    Private Sub btnBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
        Dim dlgOpen As New OpenFileDialog()
        dlgOpen.Filter = "KES Files (*.kes)|*.kes"
        dlgOpen.CheckFileExists = True
        dlgOpen.Multiselect = False
        dlgOpen.Title = "Select a KES file to be updated."
        If dlgOpen.ShowDialog() = DialogResult.OK Then
            tbxIn.Text = dlgOpen.FileName
        End If
        ' Picking a new input re-arms the button after a finished run; during a run it stays Cancel.
        If btnOK.Text <> "&Cancel" Then btnOK.Text = "&OK"
    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        Dim dlgFolder As New FolderBrowserDialog()
        dlgFolder.Description = "Select a folder containing KES files to be updated."
        dlgFolder.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        dlgFolder.ShowNewFolderButton = False
        If dlgFolder.ShowDialog() = DialogResult.OK Then
            tbxIn.Text = dlgFolder.SelectedPath
        End If
        If btnOK.Text <> "&Cancel" Then btnOK.Text = "&OK"
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' For example, a directory run goes OK → Cancel → Done, and a click on Done closes the
        ' form.
        If btnOK.Text = "&OK" Then
            nFilesChanged = 0
            nFilesSeen = 0
            bCancel = False
            btnOK.Text = "&Cancel"
            If Directory.Exists(tbxIn.Text) Then
                'process directory
                ProcessDirectory(tbxIn.Text)
                ' A cancelled run goes back to OK so it can be restarted. The Cancel click
                ' disabled the button, so it is enabled again here.
                If bCancel Then
                    bCancel = False
                    btnOK.Text = "&OK"
                    btnOK.Enabled = True
                Else
                    btnOK.Text = "&Done"
                End If
                ShowStatus(nFilesChanged.ToString & " files were updated. " & nFilesSeen.ToString & " files were inspected.")
            ElseIf File.Exists(tbxIn.Text) Then
                'process file
                ProcessFile(tbxIn.Text)
                If nFilesChanged = 0 Then
                    ShowStatus("No change was made to the specified file.")
                Else
                    ShowStatus("The specified file was updated.")
                End If
                btnOK.Text = "&Done"
                btnOK.Enabled = True
            Else
                MessageBox.Show("You must specify an existing file or folder name first.")
                btnOK.Text = "&OK"
            End If
        ElseIf btnOK.Text = "&Cancel" Then
            bCancel = True
            ' Stays disabled until the run ends and enables the button again.
            btnOK.Enabled = False
        Else
            Me.Close()
        End If
    End Sub

    Private Sub ProcessDirectory(ByVal dirName As String)
        Dim fileName As String
        Try
            ' Files come before subfolders. Because the flag is checked only between files, a stop
            ' never interrupts a file part-way.
            For Each fileName In Directory.GetFiles(dirName, "*.kes")
                ProcessFile(fileName)
                If bCancel Then Exit For
            Next
            If bCancel = False And cbxSub.Checked = True Then
                Dim subDir As String
                For Each subDir In Directory.GetDirectories(dirName)
                    ProcessDirectory(subDir)
                    If bCancel Then Exit For
                Next
            End If
        Catch ex As Exception
            ' Reached when listing a folder fails. The rest of that folder is skipped; OK carries
            ' on with the sibling folders, while Cancel stops the whole run.
            If MessageBox.Show(ex.Message, "", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel Then
                bCancel = True
            End If
        End Try
    End Sub

    Private Sub ProcessFile(ByVal fileName As String)
        Dim kesFile As KESIFILE
        Dim rootSection As SECTION
        Dim pages As PAGECOLLECTION
        Dim curPage As PAGE
        Dim bChangeMade As Boolean = False

        ShowStatus("Processing " & fileName)
        Try
            kesFile = axPageMan.OpenFile(fileName, False, "")
            ' A file that opens as Nothing is skipped without being counted as seen.
            If kesFile Is Nothing Then Exit Sub


            kesFile.TempFileName = fileName

            rootSection = kesFile.RootSection
            pages = rootSection.Pages
            Dim nPages As Integer = pages.Count
            Dim iPage As Integer
            bChangeMade = False
            ' Item indexes here run from 1; with 3 pages, items 1 to 3 are visited. A file with no
            ' pages is closed unchanged.
            For iPage = 1 To nPages
                curPage = pages.Item(iPage)
                ' Compression runs before RemoveCPC, so a picture that RemoveCPC turns into TIFF
                ' is not checked by CompressPage until a later run.
                If cbxCompress.Checked Then CompressPage(curPage, bChangeMade)
                RemoveCPC(curPage, bChangeMade)
                ' Each page is released before the next one is fetched, so only one page reference
                ' is held at a time.
                comRelease(curPage)
            Next
            comRelease(pages)
            comRelease(rootSection)
            If bChangeMade = True Then
                nFilesChanged += 1
                kesFile.Flush()
                kesFile.Close()
                comRelease(kesFile)
                ' Defragmentation runs only on changed files, and only after the file has been
                ' flushed, closed and released.
                axPageMan.DefragmentFile(fileName)
            Else
                kesFile.Close()
                comRelease(kesFile)
            End If
            nFilesSeen += 1
        Catch ex As Exception
            ' A file that fails after it opened is closed unsaved and its objects are released.
            If kesFile IsNot Nothing Then kesFile.Close()
            ' comRelease passes over Nothing, so any object not yet assigned when the failure
            ' happened is simply cleared.
            comRelease(curPage)
            comRelease(pages)
            comRelease(rootSection)
            comRelease(kesFile)
            If MessageBox.Show(ex.Message, "", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Cancel Then
                bCancel = True
            End If
        End Try
    End Sub

    Private Sub RemoveCPC(ByVal kesPage As FILESYSTEMLib.PAGE, ByRef bChangeMade As Boolean)
        ' A relative name resolves against the current directory, and each CPC page overwrites the
        ' same file.
        Dim tempFileName As String = "CmpKesBW.tif"


        If kesPage.ContainsTextPicture And kesPage.TextPictureIsCPC Then
            axAccessImage.ComPict = kesPage.DecompressCPCTextBitmapToPicture()
            ' Set before saving so the TIFF records 300 DPI.
            axAccessImage.PictureOriginalDPI = 300
            axAccessImage.SaveToTIFF(tempFileName)
            kesPage.CopyTextPictureToPage(tempFileName, True)
            bChangeMade = True
        End If
    End Sub

    Private Sub CompressPage(ByVal kesPage As FILESYSTEMLib.PAGE, ByRef bChangeMade As Boolean)
        ' The same relative temporary file as RemoveCPC: a compressed black-and-white TIFF.
        Dim tempFileName As String = "CmpKesBW.tif"

        ' Only a TIFF text picture that is not compressed yet; a CPC page is left to RemoveCPC.
        If kesPage.ContainsTextPicture And Not kesPage.TextPictureIsCPC Then
            If Not kesPage.TextPictureIsCompressed Then
                kesPage.CopyTextPictureToFile(tempFileName)
                ' The file is compressed in place, then copied back over the page's picture.
                axImgProc.CompressTIFF(tempFileName)
                kesPage.CopyTextPictureToPage(tempFileName, True)
                bChangeMade = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The parameter is ByRef so the caller's variable is cleared as well. Only a COM object is
    ''' released; Nothing is passed over.
    ''' </summary>
    Private Sub comRelease(ByRef o As Object)
        ' ReleaseComObject drops the runtime wrapper's reference now rather than at garbage
        ' collection.
        If o IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(o) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
        o = Nothing
    End Sub

    Private Sub ShowStatus(ByVal strStatus As String)
        ' Each message is prefixed with a line break, so the box starts with an empty line.
        tbxStatus.Text += ControlChars.CrLf + strStatus
        tbxStatus.SelectionStart = tbxStatus.Text.Length
        tbxStatus.ScrollToCaret()
        tbxStatus.Refresh()
        SlowDown()
    End Sub

    Private Sub SlowDown()
        ' Lets clicks and repaints be handled during a run. This is also why the browse handlers
        ' check for the Cancel caption.
        Application.DoEvents()
    End Sub

    Private Sub frmUpdateKES_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both options start checked each time the form loads.
        cbxCompress.Checked = True
        cbxSub.Checked = True
    End Sub
End Class
