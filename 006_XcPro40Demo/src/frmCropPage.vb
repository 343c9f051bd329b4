''' <summary>
''' A form that opens a PDF, lets the user edit the crop rectangle of one page and writes the result
''' to a new file. Choosing the input file creates the document handle `m_pdf`, reads the page count
''' and the first page's box, fills the rectangle fields and enables the controls. Choosing an
''' output file stores its path and enables OK. OK sets the crop box on the chosen page, writes the
''' file and frees the handle. Loading and errors disable every control except labels, Cancel and
''' the input button, so the steps run in order: input, output, then OK.
''' </summary>
Public Class frmCropPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handle from `PXCp_Init`. Zero means no document is open, and each place that frees the
    ''' handle resets it to zero.
    ''' </summary>
    Dim m_pdf As Integer
    Dim m_PagesCount As Integer
    Dim m_strToOutput As String

    Public Sub New()
        MyBase.New()

        '
        'Required for Win Form Designer support
        '
        InitializeComponent()

    End Sub

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        If (DialogResult.OK = openFileDlg.ShowDialog()) Then
            Try
                Dim strFile As String = openFileDlg.FileName
                txtInputPDF.Text = strFile

                ' Frees any earlier document before a new handle is created, so picking another
                ' file does not keep the old one open.
                If (m_pdf <> 0) Then
                    PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If

                Dim pageBox As PXC_RectF
                Dim res As Integer = PXCp_Init(m_pdf, g_RegKey, g_DevCode)

                res = PXCp_ReadDocumentW(m_pdf, strFile, 0)
                If PXCp_Error.IS_DS_FAILED(res) Then Throw New Exception(PXCp_Error.GetDSErrorString(res))
                res = PXCp_GetPagesCount(m_pdf, m_PagesCount)

                txtPages.Text = m_PagesCount.ToString()

                udPageNum.Maximum = m_PagesCount

                ' The box is read from page index 0. If this call returns the specific result code
                ' tested below, the media box is read instead.
                res = PXCp_PageGetBox(m_pdf, 0, PXC_PageBox.PB_CropBox, pageBox)
                If res = -2112936170 Then
                    res = PXCp_PageGetBox(m_pdf, 0, PXC_PageBox.PB_MediaBox, pageBox)
                End If

                ' Example: left 0, right 612, top 792, bottom 0 gives width 612 and height 792, so
                ' the edit fields start at 0, 0, 612, 792.
                txtPageWidth.Text = (pageBox.right - pageBox.left).ToString()
                txtPageHeight.Text = (pageBox.top - pageBox.bottom).ToString()
                txtLeft.Text = "0"
                txtTop.Text = "0"
                txtRight.Text = txtPageWidth.Text
                txtBottom.Text = txtPageHeight.Text
                EnableAll(True)
            Catch ex As Exception
                ' Clears the handle, the page count and the output path, and disables the controls
                ' before the message appears.
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", _
                       MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    Private Sub OnError()
        If (m_pdf > 0) Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        m_pdf = 0
        m_PagesCount = 0
        m_strToOutput = ""
        EnableAll(False)
    End Sub
    Public Sub EnableAll(ByVal bEnable As Boolean)
        For Each aControl As Control In Me.Controls
            aControl.Enabled = bEnable
            ' Labels, Cancel and the input button stay enabled so the user can always pick another
            ' file or leave. OK is switched off on every pass until an output file is chosen.
            If (TypeOf aControl Is Label) Or aControl.Name = "btnCancel" Or aControl.Name = "btnInputPDF" Then
                aControl.Enabled = True
            End If
            btnOK.Enabled = False
        Next
    End Sub
    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        If (DialogResult.OK = saveFileDlg.ShowDialog()) Then

            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput
            btnOK.Enabled = True

        End If

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If m_strToOutput.Length = 0 Then
            MessageBox.Show(Me, "Setup output file")
            Return
        End If
        ' The up-down control counts from 1 and has the page count as its maximum. The library
        ' counts pages from 0, so page 1 becomes index 0.
        Dim PageNumber As Integer = CInt(udPageNum.Value - 1)
        If PageNumber > m_PagesCount Then
            MessageBox.Show("Number of page should be in a range from 1 up to " _
            + PageNumber.ToString())
            Return
        End If
        Dim pageBox As New PXC_RectF()
        Try
            pageBox.left = Convert.ToDouble(txtLeft.Text)
            pageBox.top = Convert.ToDouble(txtTop.Text)
            pageBox.right = Convert.ToDouble(txtRight.Text)
            pageBox.bottom = Convert.ToDouble(txtBottom.Text)
        Catch ex As FormatException
            MessageBox.Show(Me, ex.Message, Me.Text)
            ' Setting `DialogResult` to `None` keeps a form shown as a dialog open, so the user
            ' can correct the number.
            DialogResult = DialogResult.None
            Return
        End Try

        ' The write is tried only if setting the crop box succeeded. A failure in either step is
        ' shown to the user.
        Dim res As Integer = PXCp_PageSetBox(m_pdf, PageNumber, PXC_PageBox.PB_CropBox, pageBox)

        If PXCp_Error.IS_DS_SUCCESSFUL(res) Then res = PXCp_WriteDocumentW(m_pdf, m_strToOutput, PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
        If PXCp_Error.IS_DS_FAILED(res) Then
            PXCp_Error.ShowDSErrorString(Me, res)
            DialogResult = DialogResult.Cancel
        End If

        ' The handle is freed whether or not the write worked, so pressing OK again needs the
        ' input PDF to be opened again first.
        PXCp_Delete(m_pdf)
        m_pdf = 0
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub frmCropPage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableAll(False)
    End Sub
    ''' <summary>
    ''' Returns the chosen output path. After `OnError` it is an empty string.
    ''' </summary>
    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function
End Class
