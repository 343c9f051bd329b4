' Dialog that copies a chosen page range from one PDF into a new PDF file. Picking an input file
' opens it into the handle m_pdf and sizes the two page spinners to its page count. Picking an
' output path stores it and enables OK. OK builds a one-element range, inserts those pages into a
' newly initialised output document, writes it with overwrite, then frees both handles. Controls
' stay disabled until an input loads, and a load error resets all state through OnError.
Option Explicit On
Imports System
Imports System.Windows.Forms
Public Class frmCopyPage

    ' Variables
    Private m_pdf As Integer
    Private m_PagesCount As Integer
    Private m_strToOutput As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub


    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click

        openFileDlg.Filter = "PDF Files|*.pdf"
        If (DialogResult.OK = openFileDlg.ShowDialog()) Then
            Try
                Dim strPath As String = openFileDlg.FileName
                txtInputPDF.Text = strPath

                ' Frees a previously opened source before the field is reused, so choosing a
                ' second input does not leave the first handle alive.
                If (Not m_pdf = 0) Then
                    PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If

                Dim nResult As Integer = PXCp_Init(m_pdf, g_RegKey, g_DevCode)
                nResult = PXCp_ReadDocumentW(m_pdf, strPath, 0)
                ' The throw lands in the Catch below, where OnError clears the handle and the page
                ' count and disables the controls.
                If PXCp_Error.IS_DS_FAILED(nResult) Then Throw New Exception(PXCp_Error.GetDSErrorString(nResult))
                nResult = PXCp_GetPagesCount(m_pdf, m_PagesCount)

                txtPages.Text = Convert.ToString(m_PagesCount)
                ' The spinners are one-based for the user; for a 12-page file, From starts at 1
                ' and To at 12, which selects the whole document.
                udPageFrom.Maximum = m_PagesCount
                udPageFrom.Value = 1
                udPageTo.Maximum = m_PagesCount
                udPageTo.Value = m_PagesCount
                EnableAll(True)
            Catch ex As Exception
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    Public Sub EnableAll(ByVal bEnable As Boolean)
        ' enable or disable all controls
        For Each uiControl As Control In Me.Controls
            uiControl.Enabled = bEnable
            ' Labels, Cancel and the input-file button stay enabled so the user can always pick a
            ' file or leave; OK stays disabled until an output path is chosen.
            If TypeOf uiControl Is Label Or uiControl.Name = "btnCancel" _
                    Or uiControl.Name = "btnInputPDF" Then
                uiControl.Enabled = True
            End If
            btnOK.Enabled = False
        Next
    End Sub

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
        If (DialogResult.OK = saveFileDlg.ShowDialog()) Then
            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput
            btnOK.Enabled = True
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If (m_strToOutput.Length = 0) Then
            MessageBox.Show(Me, "Setup output file")
            Return
        End If

        ' Converts the one-based spinner values to the zero-based page indexes used by the copy
        ' range, so pages 3 to 5 become 2 to 4.
        Dim pageFrom As Integer = Convert.ToInt32(udPageFrom.Value - 1)
        Dim pageTo As Integer = Convert.ToInt32(udPageTo.Value - 1)

        If (pageFrom > m_PagesCount) Then
            MessageBox.Show("Number of page should be in a range from 1 up to " + pageFrom.ToString())
            Return
        End If
        If (pageTo > m_PagesCount) Then
            MessageBox.Show("Number of page should be in a range from 1 up to " + pageFrom.ToString())
            Return
        End If

        If (pageFrom > pageTo) Then
            MessageBox.Show("Start page number can't be larger than End page number")
            Return
        End If
        ' do copy
        Dim nResult As Integer
        Dim pdf_Output As Integer = 0
        nResult = PXCp_Init(pdf_Output, g_RegKey, g_DevCode)

        ' Copy page into end of the file
        Dim StructPageRange(0) As PXCp_CopyPageRange
        StructPageRange(0).StartPage = pageFrom
        StructPageRange(0).EndPage = pageTo
        StructPageRange(0).InsertBefore = -1

        ' m_pdf is the source read from the input file; pdf_Output is the new document that
        ' receives the pages.
        nResult = PXCp_InsertPagesTo(m_pdf, pdf_Output, StructPageRange, 1, 0)

        ' Save modified file
        If PXCp_Error.IS_DS_SUCCESSFUL(nResult) Then nResult = PXCp_WriteDocumentW(pdf_Output, m_strToOutput, _
                PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
        ' nResult holds either the insert failure or the write result, so this one check reports
        ' whichever step failed, and a failure sets the dialog result to Cancel.
        If PXCp_Error.IS_DS_FAILED(nResult) Then
            PXCp_Error.ShowDSErrorString(Me, nResult)
            DialogResult = DialogResult.Cancel
        End If

        ' Both handles are released after every attempt, successful or not, so the source must be
        ' loaded again before another copy.
        PXCp_Delete(pdf_Output)
        PXCp_Delete(m_pdf)
        m_pdf = 0
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmCopyPage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableAll(False)
    End Sub


    ''' <summary>
    ''' Returns the chosen output path, which is empty after an error reset; the caller can read it
    ''' once the dialog closes.
    ''' </summary>
    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function
End Class
