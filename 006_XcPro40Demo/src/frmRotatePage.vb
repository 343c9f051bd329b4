' Loads a PDF, lets the user pick one page and a rotation angle, and writes the rotated document
' to a chosen output file. The input button opens the file through the PXCp library into the m_pdf
' handle and enables the page and angle controls. The output button records the target path and
' enables OK, which applies the rotation and saves. On a failed load, OnError releases the handle,
' resets the state and disables the controls again. Callers read the saved path through
' GetOutputStr.
Option Strict

Public Class frmRotatePage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private m_pdf As Int32
    Private m_strFileName As String
    Private m_strToOutput As String
    Private m_bEnabled As Boolean
    Private m_PagesCount As Int32

    ''' <summary>
    ''' Frees the handle only when it holds a document, then clears the page count and both paths
    ''' and disables the controls, so a failed load leaves nothing half-open.
    ''' </summary>
    Private Sub OnError()
        If m_pdf > 0 Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        m_pdf = 0
        m_PagesCount = 0
        m_strFileName = ""
        m_strToOutput = ""
        DisableAll()
    End Sub

    Private Sub btnInputPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = openFileDlg.ShowDialog() Then
            Try
                m_strFileName = openFileDlg.FileName
                txtInputPDF.Text = m_strFileName
                ' Any previously loaded document is released before the handle is reused for the
                ' new file.
                If m_pdf <> 0 Then
                    PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If
                Dim rc As Int32

                rc = PXCp_Init(m_pdf, g_RegKey, g_DevCode)

                rc = PXCp_ReadDocumentW(m_pdf, m_strFileName, 0)
                ' A failed read throws, so the Catch block resets state through OnError and shows
                ' the library's message.
                If PXCp_Error.IS_DS_FAILED(rc) Then Throw New Exception(PXCp_Error.GetDSErrorString(rc))

                rc = PXCp_GetPagesCount(m_pdf, m_PagesCount)

                txtPages.Text = m_PagesCount.ToString()

                ' The page spinner is capped at the page count and shows page numbers starting at
                ' one.
                udPageNum.Maximum = m_PagesCount

                If Not m_bEnabled Then
                    EnableAll()
                End If
            Catch ex As Exception
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        End If
    End Sub

    Private Sub EnableAll()
        label2.Enabled = True
        label3.Enabled = True
        label5.Enabled = True
        label6.Enabled = True
        udPageNum.Enabled = True
        udAngle.Enabled = True
        btnOutputPDF.Enabled = True
        m_bEnabled = True
    End Sub

    Private Sub DisableAll()
        label2.Enabled = False
        label3.Enabled = False
        label5.Enabled = False
        label6.Enabled = False
        udPageNum.Enabled = False
        udAngle.Enabled = False
        btnOutputPDF.Enabled = False
        ' OK is also disabled here, and EnableAll leaves it off until an output file is chosen in
        ' btnOutputPDF_Click.
        btnOK.Enabled = False
        m_bEnabled = False
    End Sub

    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = saveFileDlg.ShowDialog() Then
            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput
            btnOK.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The spinner is one-based but the library takes a zero-based index, so page 3 becomes
        ' index 2.
        Dim iPage As Int32 = Convert.ToInt32(udPageNum.Value - 1)
        Dim iAngle As Int32 = Convert.ToInt32(udAngle.Value)
        Dim rc As Int32
        rc = PXCp_PageSetRotate(m_pdf, iPage, iAngle)
        ' Saving happens only if the rotation succeeded, and it overwrites an existing output
        ' file. A failure in either step reaches the same check below.
        If PXCp_Error.IS_DS_SUCCESSFUL(rc) Then rc = PXCp_WriteDocumentW(m_pdf, m_strToOutput, PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
        If PXCp_Error.IS_DS_FAILED(rc) Then
            PXCp_Error.ShowDSErrorString(Me, rc)
            ' On failure the result is Cancel, and the method returns before OK is set.
            Me.DialogResult = DialogResult.Cancel
            Return
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmRotatePage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisableAll()
    End Sub

    ''' <summary>
    ''' Returns the path picked in the save dialog, or an empty string once OnError has run.
    ''' </summary>
    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function
End Class
