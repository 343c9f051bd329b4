''' <summary>
''' Loads a PDF, removes one page chosen by the user, and writes the result to a chosen output file.
''' The library handle in m_pdf is shared state: loading a file frees any earlier handle first, and
''' either OK or an error frees it and sets it back to zero. Most controls stay disabled until a
''' file loads. OK is enabled only after an output path is picked.
''' </summary>
Public Class frmRemove
    Inherits System.Windows.Forms.Form

    Private m_pdf As Integer
    Private m_PagesCount As Integer
    Private m_strToOutput As String

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        If openFileDlg.ShowDialog() = DialogResult.OK Then
            Try
                Dim strInputPDF As String = openFileDlg.FileName
                Me.txtInputPDF.Text = strInputPDF
                If m_pdf <> 0 Then
                    PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If
                ' Init creates a new handle in m_pdf and ReadDocumentW loads the file into it. A
                ' failed status becomes an exception, so the Catch block resets the form.
                Dim hr As Integer = PXCp_Init(m_pdf, g_RegKey, g_DevCode)
                hr = PXCp_ReadDocumentW(m_pdf, strInputPDF, 0)
                If PXCp_Error.IS_DS_FAILED(hr) Then Throw New Exception(PXCp_Error.GetDSErrorString(hr))
                hr = PXCp_GetPagesCount(m_pdf, m_PagesCount)
                Me.txtPages.Text = m_PagesCount.ToString()
                ' The spinner is 1-based, so a 5-page file allows values 1 to 5.
                Me.udPage.Maximum = m_PagesCount
                Me.udPage.Value = 1

                EnableAll(True)
            Catch ex As System.Exception
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Labels, Cancel and the input button stay enabled whatever bEnable is. OK always ends up
    ''' disabled.
    ''' </summary>
    Public Sub EnableAll(ByVal bEnable As Boolean)
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            ctrl.Enabled = bEnable
            If TypeOf (ctrl) Is Label Or ctrl.Name = "btnCancel" Or ctrl.Name = "btnInputPDF" Then
                ctrl.Enabled = True
            End If
            btnOK.Enabled = False
        Next
    End Sub
    ''' <summary>
    ''' Clears the page count and output path, so GetOutputStr returns an empty string afterwards.
    ''' </summary>
    Private Sub OnError()
        If m_pdf > 0 Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        m_pdf = 0
        m_PagesCount = 0
        m_strToOutput = ""
        EnableAll(False)
    End Sub
    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        If saveFileDlg.ShowDialog() = DialogResult.OK Then
            m_strToOutput = saveFileDlg.FileName
            Me.txtOutputPDF.Text = m_strToOutput
            btnOK.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If m_strToOutput.Length = 0 Then
            MessageBox.Show(Me, "Setup output file")
        Else
            ' Converts the 1-based spinner value to the library's 0-based index, so page 3 becomes
            ' 2.
            Dim PageNo As Integer = Me.udPage.Value - 1
            Dim hr As Integer
            hr = PXCp_RemovePage(m_pdf, PageNo)
            ' The write runs only after a successful removal, and hr then holds the status of
            ' whichever step ran last.
            If PXCp_Error.IS_DS_SUCCESSFUL(hr) Then hr = PXCp_WriteDocumentW(m_pdf, m_strToOutput, PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
            If PXCp_Error.IS_DS_FAILED(hr) Then
                PXCp_Error.ShowDSErrorString(Me, hr)
                DialogResult = DialogResult.Cancel
            End If
            ' The handle is freed even after a successful write, so another removal needs the
            ' input file reloaded.
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmRemove_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableAll(False)
    End Sub

    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function
End Class
