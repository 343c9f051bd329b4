''' <summary>
''' Dialog that reads a PDF and writes the text of a range of its pages into a text file, one
''' page after another.
''' </summary>
Public Class frmTextExtraction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handle of the loaded document, 0 while none is loaded. Both a new Browse and the form
    ''' closing free it with PXCp_Delete.
    ''' </summary>
    Private m_pdf As Integer
    Private m_PagesCount As Integer

    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents txtInputPDF As System.Windows.Forms.TextBox
    Friend WithEvents btnInputPDF As System.Windows.Forms.Button
    Friend WithEvents lblPages As System.Windows.Forms.Label
    Friend WithEvents udFromPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents udToPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = openFileDlg.ShowDialog() Then
            ' Frees the previous document before a new one is read into the same handle.
            If m_pdf <> 0 Then
                PXCp_Delete(m_pdf)
                m_pdf = 0
            End If
            Dim rc As Integer = PXCp_Init(m_pdf, g_RegKey, g_DevCode)
            rc = PXCp_ReadDocumentW(m_pdf, openFileDlg.FileName, 0)
            ' On failure, the input box and page range keep their earlier values.
            If PXCp_Error.IS_DS_FAILED(rc) Then
                PXCp_Error.ShowDSErrorString(Me, rc)
                Return
            End If
            PXCp_GetPagesCount(m_pdf, m_PagesCount)
            txtInputPDF.Text = openFileDlg.FileName
            ' Bounds both spinners by the page count, and the defaults select every page (1 to 12
            ' for a twelve-page file).
            udFromPage.Maximum = m_PagesCount
            udToPage.Maximum = m_PagesCount
            udFromPage.Value = 1
            udToPage.Value = m_PagesCount
        End If
    End Sub

    Private Sub btnOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutput.Click
        saveFileDlg.Filter = "Text Files|*.txt"
        If DialogResult.OK = saveFileDlg.ShowDialog() Then
            txtOutput.Text = saveFileDlg.FileName
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If m_pdf = 0 Or txtOutput.Text = "" Then
            MessageBox.Show(Me, "Select the input PDF and the output file", Me.Text)
            Return
        End If
        Dim text As New System.Text.StringBuilder
        Dim page As Integer
        ' The spinners are one-based but the library's page index is zero-based, so pages 1..3
        ' become indexes 0..2. If From is above To, the loop runs zero times and an empty file is
        ' written.
        For page = CInt(udFromPage.Value) - 1 To CInt(udToPage.Value) - 1
            Dim buf As String = ""
            Dim len As Integer = 0
            ' As with the document info, the first call only reports the length.
            Dim rc As Integer = PXCp_GetPageTextW(m_pdf, page, buf, len)
            ' When a page has text, the call is repeated with a buffer of len spaces to receive
            ' it. A page with no text skips the second call and adds only a line break.
            If PXCp_Error.IS_DS_SUCCESSFUL(rc) And len > 0 Then
                buf = New String(" "c, len)
                rc = PXCp_GetPageTextW(m_pdf, page, buf, len)
            End If
            ' A failure on any page stops the export before anything is written, because the file
            ' is written only after the loop.
            If PXCp_Error.IS_DS_FAILED(rc) Then
                PXCp_Error.ShowDSErrorString(Me, rc)
                Return
            End If
            ' Trims the buffer to the reported length and ends each page with CRLF.
            text.Append(buf.Substring(0, len)).Append(vbCrLf)
        Next
        ' WriteAllText replaces any existing file at the chosen path.
        System.IO.File.WriteAllText(txtOutput.Text, text.ToString())
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Frees the document however the dialog closes: OK, Cancel or the title bar.
    ''' </summary>
    Private Sub frmTextExtraction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If m_pdf <> 0 Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
    End Sub

    Private Sub InitializeComponent()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.txtInputPDF = New System.Windows.Forms.TextBox()
        Me.btnInputPDF = New System.Windows.Forms.Button()
        Me.lblPages = New System.Windows.Forms.Label()
        Me.udFromPage = New System.Windows.Forms.NumericUpDown()
        Me.udToPage = New System.Windows.Forms.NumericUpDown()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        Me.lblInput.Location = New System.Drawing.Point(12, 15)
        Me.lblInput.Size = New System.Drawing.Size(70, 16)
        Me.lblInput.Text = "Input PDF:"
        Me.txtInputPDF.Location = New System.Drawing.Point(88, 12)
        Me.txtInputPDF.ReadOnly = True
        Me.txtInputPDF.Size = New System.Drawing.Size(260, 20)
        Me.btnInputPDF.Location = New System.Drawing.Point(356, 10)
        Me.btnInputPDF.Text = "Browse..."
        Me.lblPages.Location = New System.Drawing.Point(12, 45)
        Me.lblPages.Size = New System.Drawing.Size(70, 16)
        Me.lblPages.Text = "Pages:"
        Me.udFromPage.Location = New System.Drawing.Point(88, 42)
        Me.udFromPage.Minimum = 1
        Me.udFromPage.Size = New System.Drawing.Size(60, 20)
        Me.udToPage.Location = New System.Drawing.Point(160, 42)
        Me.udToPage.Minimum = 1
        Me.udToPage.Size = New System.Drawing.Size(60, 20)
        Me.lblOutput.Location = New System.Drawing.Point(12, 75)
        Me.lblOutput.Size = New System.Drawing.Size(70, 16)
        Me.lblOutput.Text = "Output text:"
        Me.txtOutput.Location = New System.Drawing.Point(88, 72)
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(260, 20)
        Me.btnOutput.Location = New System.Drawing.Point(356, 70)
        Me.btnOutput.Text = "Browse..."
        Me.btnOK.Location = New System.Drawing.Point(275, 108)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(356, 108)
        Me.btnCancel.Text = "Cancel"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(444, 144)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInput, Me.txtInputPDF, Me.btnInputPDF, Me.lblPages, _
            Me.udFromPage, Me.udToPage, Me.lblOutput, Me.txtOutput, Me.btnOutput, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text extraction"
        Me.ResumeLayout(False)
    End Sub

End Class
