' Lets the user open a PDF, choose a page range, output folder, file prefix and image format, then
' writes each embedded image on those pages to disk. btnInputPDF_Click opens the document into the
' handle m_pdf, which the extraction code shares and which OnError and the Closing handler
' release. The Load handler fills four parallel format tables, all indexed by the combo box
' selection. btnOK_Click walks pages and their images, saving each one either through the PXCp
' save routine or as a page of an IMG image built by SaveViaImgXChange. Multipage mode, available
' only for three formats, puts all images into one file.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports XCPro40_Defs

Public Class frmExtractImages
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Document handle filled by PXCp_Init; zero means no document is open, and every release path
    ''' sets it back to zero after PXCp_Delete.
    ''' </summary>
    Private m_pdf As Integer
    Private m_strFileName As String
    ''' <summary>
    ''' Output folder picked in btnOutputPDF_Click; returned by GetOutputStr and cleared by OnError.
    ''' </summary>
    Private m_strToOutput As String
    ''' <summary>
    ''' Set by EnableAll and cleared by DisableAll, so loading a second file skips enabling again.
    ''' </summary>
    Private m_bEnabled As Boolean
    Private m_PagesCount As Integer
    Private m_FileSize As Integer
    ''' <summary>
    ''' The four arrays are parallel and indexed by cmbFmtSave.SelectedIndex, so every format needs
    ''' an entry in each, in the same order as the combo items.
    ''' </summary>
    Private m_strSaveFmt() As String
    Private m_strSaveFmtExt() As String
    Private m_nSaveFmt() As Integer
    Private m_nSaveFmtBpp() As Integer
    Private Const fmt_cnt = 14

    ''' <summary>
    ''' Values for the action argument of IMG_ImageSaveToFileA; only Overwrite is used here.
    ''' </summary>
    Public Const CreationDisposition_Skip As Integer = 1
    Public Const CreationDisposition_Overwrite As Integer = 2

    Declare Function IMG_ImageCreateEmpty Lib "ixclib30.dll" (ByRef img As Integer) As Integer
    Declare Function IMG_ImageInsertPage Lib "ixclib30.dll" (ByVal img As Integer, ByVal index As Integer, ByVal page As Integer) As Integer
    Declare Function IMG_ImageDestroy Lib "ixclib30.dll" (ByVal img As Integer) As Integer
    Declare Function IMG_GetSupportedFormatsCount Lib "ixclib30.dll" () As Integer
    Declare Function IMG_GetFormatID Lib "ixclib30.dll" (ByVal num As Integer, ByRef id As Integer) As Integer
    Declare Function IMG_GetFormatFlags Lib "ixclib30.dll" (ByVal num As Integer, ByRef flags As Integer) As Integer
    Declare Function IMG_PageSetFormatLongParameter Lib "ixclib30.dll" (ByVal page As Integer, ByVal id As Integer, ByVal val As Integer) As Integer
    Declare Function IMG_ImageSaveToFileA Lib "ixclib30.dll" (ByVal img As Integer, ByVal fname As String, ByVal action As Integer) As Integer

    ''' <summary>
    ''' Parameter IDs passed to IMG_PageSetFormatLongParameter in SaveViaImgXChange.
    ''' </summary>
    Public Const FP_ID_FORMAT As Integer = &H464D5420 'FMT  - Format id
    Public Const FP_ID_ITYPE As Integer = &H49545950 'ITYP - param to set RGB setting
    Public Const FP_ID_XDPI As Integer = &H44504958 'DPIX - param to set X dpi
    Public Const FP_ID_YDPI As Integer = &H44504959 'DPIY - param to set Y dpi

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the form to its no-document state after a failed load: frees the handle, clears the
    ''' names and disables the option controls, so btnOK cannot act on a half-opened file.
    ''' </summary>
    Private Sub OnError()
        If (m_pdf > 0) Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        m_PagesCount = 0

        m_strFileName = ""
        m_strToOutput = ""
        DisableAll()
    End Sub

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"

        If DialogResult.OK = openFileDlg.ShowDialog() Then

            Try
                m_strFileName = openFileDlg.FileName
                txtInputPDF.Text = m_strFileName

                ' An earlier document is freed before PXCp_Init overwrites m_pdf, so reopening
                ' does not keep the older handle alive.
                If m_pdf <> 0 Then
                    PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If
                m_FileSize = GetFileSize(m_strFileName)
                Dim res As Integer
                ' A failed read is thrown, so it reaches OnError like any exception.
                res = PXCp_Init(m_pdf, g_RegKey, g_DevCode)
                res = PXCp_ReadDocumentW(m_pdf, m_strFileName, 0)
                If PXCp_Error.IS_DS_FAILED(res) Then Throw New Exception(PXCp_Error.GetDSErrorString(res))
                res = PXCp_GetPagesCount(m_pdf, m_PagesCount)
                txtPages.Text = m_PagesCount.ToString
                txtSize.Text = GetSeparatedString(m_FileSize.ToString)
                ' Both spin boxes are limited to 1..page count and default to the whole document;
                ' for a 5-page file From is 1 and To is 5.
                udFromPage.Minimum = 1
                udToPage.Minimum = 1
                udFromPage.Increment = 1
                udToPage.Increment = 1
                udFromPage.Maximum = m_PagesCount
                udToPage.Maximum = m_PagesCount
                udFromPage.Value = 1
                udToPage.Value = m_PagesCount

                If (Not (m_bEnabled)) Then
                    EnableAll()
                End If
            Catch ex As Exception
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Skips the file picker, Cancel, OK and chkMultypage: btnOK waits for an output folder and
    ''' chkMultypage follows the format selection.
    ''' </summary>
    Private Sub EnableAll()

        Dim oControl As Control

        For Each oControl In Me.Controls
            If (oControl.Name = "label1" Or oControl.Name = "txtInputPDF" Or oControl.Name = "btnInputPDF" Or oControl.Name = "btnCancel" Or oControl.Name = "btnOK" Or oControl.Name = "chkMultypage") Then
                Continue For
            End If
            oControl.Enabled = True
        Next

        m_bEnabled = True
    End Sub

    ''' <summary>
    ''' Uses the same skip list as EnableAll but without btnOK, so OK is disabled too while no
    ''' document is loaded.
    ''' </summary>
    Private Sub DisableAll()

        Dim oControl As Control

        For Each oControl In Me.Controls
            If (oControl.Name = "label1" Or oControl.Name = "txtInputPDF" Or oControl.Name = "btnInputPDF" Or oControl.Name = "btnCancel" Or oControl.Name = "chkMultypage") Then
                Continue For
            End If

            oControl.Enabled = False
        Next

        m_bEnabled = False
    End Sub

    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function

    ''' <summary>
    ''' Opens the shell folder browser; when the returned path is empty the earlier folder choice
    ''' stays in place.
    ''' </summary>
    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        Dim sbPath As New System.Text.StringBuilder(260)
        Dim str As String

        Dim info As New BROWSEINFO
        info.lpszTitle = "Select directory"
        Dim pidl As Integer
        pidl = SHBrowseForFolder(info)
        SHGetPathFromIDList(pidl, sbPath)

        str = sbPath.ToString
        If str <> "" Then
            m_strToOutput = str
        End If

        txtOutputPDF.Text = m_strToOutput
        ' OK becomes usable only once an output folder is set.
        btnOK.Enabled = m_strToOutput <> ""

    End Sub

    ''' <summary>
    ''' Spin values are 1-based while PXCp page indexes are 0-based, so From=2 and To=4 process page
    ''' indexes 1 through 3.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim fromP As Integer
        Dim toP As Integer

        fromP = CType(udFromPage.Value, Integer)
        toP = CType(udToPage.Value, Integer)

        Dim res As Integer = 0
        Dim FirstImage As Integer
        Dim ToSaveFile As Integer
        ' Number appended to the prefix; it starts at 1 and advances per image unless in multipage
        ' mode, giving IMG1.bmp, IMG2.bmp and so on with the default prefix and BMP.
        ToSaveFile = 1

        Dim strToSavePrefix As String
        strToSavePrefix = txtImagePrefix.Text
        If strToSavePrefix = "" Then
            strToSavePrefix = "IMG"
        End If

        Dim SaveFMT As Integer
        SaveFMT = cmbFmtSave.SelectedIndex
        Dim ImgSaved As Integer = 0
        Dim ImgXPage As Integer = 0
        Dim bMulti As Boolean
        ' Counts only when the checkbox is both enabled (GIF, TIFF or DCX selected) and checked,
        ' so a tick left over from another format is ignored.
        bMulti = chkMultypage.Enabled And chkMultypage.Checked

        'loop for saving
        For i As Integer = (fromP - 1) To (toP - 1)
            Dim cnt As Integer
            res = PXCp_ImageGetCountOnPage(m_pdf, i, cnt)

            ' A page with no images gives cnt 0 and the inner loop does not run.
            For j As Integer = 0 To (cnt - 1)
                Dim img As Integer
                Dim m As XCPro40_Defs.PXC_Matrix
                res = PXCp_ImageGetFromPage(m_pdf, i, j, img, m)

                If optSavePro.Checked Then

                    Dim sio As XCPro40_Defs.PXCp_SaveImageOptions
                    ' Format ID and image type come from the parallel tables at the combo index;
                    ' resolution is fixed at 300 DPI on both axes.
                    sio.fmtID = m_nSaveFmt(SaveFMT)
                    sio.imgType = m_nSaveFmtBpp(SaveFMT)
                    sio.bConvertToGray = 0
                    sio.bDither = 0
                    sio.bWriteAlpha = 0
                    sio.xDPI = 300
                    sio.yDPI = 300
                    sio.CompressionMethod = 0
                    sio.CompressionLevel = 0

                    ' With a fixed file name in multipage mode, the first image replaces any older
                    ' file and appending makes each later image a new page of that one file.
                    If bMulti And ImgSaved > 0 Then
                        sio.bAppendToExisting = 1
                    Else
                        sio.bAppendToExisting = 0
                    End If

                    ' The path is folder, prefix, counter and extension. On failure the error is
                    ' shown and the method returns without the summary or closing the form; files
                    ' already written stay.
                    res = PXCp_SaveDocImageIntoFileW(m_pdf, img, txtOutputPDF.Text & "\\" & strToSavePrefix & ToSaveFile.ToString & m_strSaveFmtExt(SaveFMT), sio)
                    If PXCp_Error.IS_DS_FAILED(res) Then
                        PXCp_Error.ShowDSErrorString(Me, res)
                        Return
                    End If

                Else
                    ' The image is turned into a page handle and handed to SaveViaImgXChange;
                    ' outside multipage mode bSave is True, so each image is written and destroyed
                    ' at once.
                    res = PXCp_GetDocImageAsXCPage(m_pdf, img, FirstImage)
                    SaveViaImgXChange(ImgXPage, FirstImage, txtOutputPDF.Text & "\\" & strToSavePrefix & ToSaveFile.ToString & m_strSaveFmtExt(SaveFMT), bMulti = False)
                End If

                ' Counts images, not files, so in multipage mode the summary reports the number of
                ' images merged into one file.
                ImgSaved += 1
                If bMulti = False Then
                    ToSaveFile += 1
                End If
            Next
        Next

        ' In multipage mode the IMG image built up across the loops is written once here; page 0
        ' means nothing is added, and since ToSaveFile stayed 1 the file is the prefix, 1 and the
        ' extension.
        If optSaveImgX.Checked And bMulti = True Then
            SaveViaImgXChange(ImgXPage, 0, txtOutputPDF.Text & "\\" & strToSavePrefix & ToSaveFile.ToString & m_strSaveFmtExt(SaveFMT), True)
        End If

        MessageBox.Show(ImgSaved.ToString + " file(s) extracted", "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Controls stay disabled until a PDF is opened; the format tables are then built.
    ''' </summary>
    Private Sub frmExtractImages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtImagePrefix.Text = "IMG"
        DisableAll()

        ' ReDim takes the upper bound, so fmt_cnt - 1 gives 14 slots, indexes 0 to 13.
        ReDim m_strSaveFmt(fmt_cnt - 1)
        ReDim m_strSaveFmtExt(fmt_cnt - 1)
        ReDim m_nSaveFmt(fmt_cnt - 1)
        ReDim m_nSaveFmtBpp(fmt_cnt - 1)

        m_strSaveFmt(0) = "BMP (Windows Bitmap Files)"
        m_strSaveFmt(1) = "PNG (Portable Network Graphic)"
        m_strSaveFmt(2) = "GIF (Compuserve GIF)"
        m_strSaveFmt(3) = "PGM (Portable Graymap)"
        m_strSaveFmt(4) = "PBM (Portable Bitmap)"
        m_strSaveFmt(5) = "PPM (Portable Pixelmap)"
        m_strSaveFmt(6) = "JP2K (Jpeg 2000)"
        m_strSaveFmt(7) = "JPEG (Jpeg)"
        m_strSaveFmt(8) = "JNG (Jpeg Network Graphic)"
        m_strSaveFmt(9) = "TGA (Truevision Targa)"
        m_strSaveFmt(10) = "TIFF (TIFF Files)"
        m_strSaveFmt(11) = "WBMP (Wireless mono bitmap)"
        m_strSaveFmt(12) = "PCX (PC Paintbrush File Format)"
        m_strSaveFmt(13) = "DCX (Multipage PCX)"

        m_strSaveFmtExt(0) = ".bmp"
        m_strSaveFmtExt(1) = ".png"
        m_strSaveFmtExt(2) = ".gif"
        m_strSaveFmtExt(3) = ".pgm"
        m_strSaveFmtExt(4) = ".pbm"
        m_strSaveFmtExt(5) = ".ppm"
        m_strSaveFmtExt(6) = ".j2k"
        m_strSaveFmtExt(7) = ".jpg"
        m_strSaveFmtExt(8) = ".jng"
        m_strSaveFmtExt(9) = ".tga"
        m_strSaveFmtExt(10) = ".tif"
        m_strSaveFmtExt(11) = ".wbm"
        m_strSaveFmtExt(12) = ".pcx"
        m_strSaveFmtExt(13) = ".dcx"

        m_nSaveFmt(0) = &H424D5020 'BMP  - Window Bitmap
        m_nSaveFmt(1) = &H504E4720 'PNG  - PNG file
        m_nSaveFmt(2) = &H47494620 'GIF  - GIF file
        m_nSaveFmt(3) = &H50474D20 'PGM  - PGM file
        m_nSaveFmt(4) = &H50424D20 'PBM  - PBM file
        m_nSaveFmt(5) = &H50504D20 'PPM  - PPM file
        m_nSaveFmt(6) = &H4A50324B 'JP2K - J2K file
        m_nSaveFmt(7) = &H4A504547 'JPEG - JPG file
        m_nSaveFmt(8) = &H4A4E4720 'JNG  - JNG file
        m_nSaveFmt(9) = &H54474120 'TGA  - TGA file
        m_nSaveFmt(10) = &H54494646 'TIFF - TIFF file
        m_nSaveFmt(11) = &H57424D50 'WBMP - WBMP file
        m_nSaveFmt(12) = &H50435820 'PCX  - PCX file
        m_nSaveFmt(13) = &H44435820 'DCX  - DCX file

        ' Image type per format, passed as imgType only on the PXCp path; SaveViaImgXChange sets
        ' ITYPE to 0 instead.
        m_nSaveFmtBpp(0) = 14
        m_nSaveFmtBpp(1) = 13
        m_nSaveFmtBpp(2) = 9
        m_nSaveFmtBpp(3) = 17
        m_nSaveFmtBpp(4) = 1
        m_nSaveFmtBpp(5) = 13
        m_nSaveFmtBpp(6) = 13
        m_nSaveFmtBpp(7) = 13
        m_nSaveFmtBpp(8) = 13
        m_nSaveFmtBpp(9) = 14
        m_nSaveFmtBpp(10) = 9
        m_nSaveFmtBpp(11) = 1
        m_nSaveFmtBpp(12) = 13
        m_nSaveFmtBpp(13) = 13

        ' Items are added in table order so the selected index lines up with the other arrays;
        ' setting index 0 raises SelectedIndexChanged, which disables chkMultypage for BMP.
        cmbFmtSave.Items.AddRange(m_strSaveFmt)
        cmbFmtSave.SelectedIndex = 0 'BMP
    End Sub


    ''' <summary>
    ''' img is ByRef: an empty IMG image is created when it is zero and its handle stays in the
    ''' caller's variable between calls. A nonzero page gets the selected format, type 0 and 300 DPI
    ''' and is appended at index -1, the end. With bSave set the image is written with Overwrite,
    ''' destroyed, and img reset to 0 so the next call starts a new image.
    ''' </summary>
    Public Sub SaveViaImgXChange(ByRef img As Integer, ByVal page As Integer, ByVal fname As String, ByVal bSave As Boolean)
        Dim res As Integer

        If img = 0 Then res = IMG_ImageCreateEmpty(img)
        If page <> 0 Then
            res = IMG_PageSetFormatLongParameter(page, FP_ID_FORMAT, m_nSaveFmt(cmbFmtSave.SelectedIndex))
            res = IMG_PageSetFormatLongParameter(page, FP_ID_ITYPE, 0)
            res = IMG_PageSetFormatLongParameter(page, FP_ID_XDPI, 300)
            res = IMG_PageSetFormatLongParameter(page, FP_ID_YDPI, 300)
            res = IMG_ImageInsertPage(img, -1, page)
        End If

        If bSave Then
            res = IMG_ImageSaveToFileA(img, fname, CreationDisposition_Overwrite)
            res = IMG_ImageDestroy(img)
            img = 0
        End If
    End Sub

    Private Sub cmbFmtSave_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFmtSave.SelectedIndexChanged
        Dim index As Integer
        index = cmbFmtSave.SelectedIndex

        ' Indexes 2, 10 and 13 are GIF, TIFF and DCX in the tables filled at Load; reordering
        ' those tables means changing these numbers too.
        If (index = 2 Or index = 10 Or index = 13) Then
            chkMultypage.Enabled = True
        Else
            chkMultypage.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Frees the document handle whenever the form closes, whether through OK, Cancel or the window
    ''' itself.
    ''' </summary>
    Private Sub frmExtractImages_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If (m_pdf <> 0) Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
    End Sub
End Class
