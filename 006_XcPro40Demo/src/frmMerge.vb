#Region " Merge Form "
'
' XCPro40 Merge Form
'
#Region " Imports "

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

#End Region

Public Class frmMerge

#Region " Class variables "

    ''' <summary>
    ''' Output path chosen in the save dialog. btnOK_Click writes the merged document to it,
    ''' GetOutputStr hands it to the caller, and OnError clears it.
    ''' </summary>
    Private m_strToOutput As String

#End Region

#Region " Class methods "

    ''' <summary>
    ''' Adds one row per file: the full path as the item text, which btnOK_Click later reads back to
    ''' reopen the file, and the page count as the second column.
    ''' </summary>
    Public Sub AddToList(ByVal strFileName As String, ByVal PagesCount As Integer)

        Dim lvItem As ListViewItem
        lvItem = New ListViewItem
        lvItem.Text = strFileName
        lvItem.SubItems.Add(PagesCount.ToString)

        lstView.Items.Add(lvItem)

    End Sub

    ''' <summary>
    ''' Runs after a failed file load. It clears the output path and disables the list and every
    ''' button except Select, so the user must add a readable file before going on.
    ''' </summary>
    Private Sub OnError()
        m_strToOutput = ""
        DisableAll()
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Opens the chosen PDF only to count its pages. The handle is created, queried and deleted
    ''' here, so the list keeps nothing but the path and the count.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        If (DialogResult.OK = openFileDlg.ShowDialog) Then

            Try
                Dim PagesCount As Integer = 0
                Dim nDocHandle As Integer = 0
                Dim ilRes As Integer

                Dim strFileName As String
                strFileName = openFileDlg.FileName

                ilRes = XCPro40_Defs.PXCp_Init(nDocHandle, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)
                ilRes = XCPro40_Defs.PXCp_ReadDocumentW(nDocHandle, strFileName, 0)
                ' On a failed read the handle is released before throwing, because the Catch block
                ' does not delete it.
                If PXCp_Error.IS_DS_FAILED(ilRes) Then
                    XCPro40_Defs.PXCp_Delete(nDocHandle)
                    Throw New Exception(PXCp_Error.GetDSErrorString(ilRes))
                End If
                ilRes = XCPro40_Defs.PXCp_GetPagesCount(nDocHandle, PagesCount)
                AddToList(strFileName, PagesCount)
                ' Controls are enabled only after a successful add, so Remove and output selection
                ' stay unavailable until a file is listed.
                EnableAll()

                XCPro40_Defs.PXCp_Delete(nDocHandle)

            Catch Ex As Exception

                OnError()
                MessageBox.Show(Ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        ' Removal needs exactly one selected item; selecting none or several both show the
        ' message.
        If (1 = lstView.SelectedItems.Count) Then

            Dim lvItem As ListViewItem
            lvItem = lstView.SelectedItems.Item(0)
            lstView.Items.Remove(lvItem)

        Else
            MessageBox.Show("Please select item", "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        lstView.Items.Clear()

    End Sub

    ''' <summary>
    ''' Picking an output path is the step that enables OK, since EnableAll never enables it.
    ''' </summary>
    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click

        saveFileDlg.Filter = "PDF Files|*.pdf"
        If (DialogResult.OK = saveFileDlg.ShowDialog) Then

            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput

            btnOK.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Loads the first listed file as the target and adds the pages of every later file to it,
    ''' going through the list in order. It then writes the target to the output path with
    ''' overwrite. For example, files of 2, 5 and 1 pages give 8 pages in the output.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim nDocHandleInput As Integer
        Dim nDocHandleCurrent As Integer
        Dim ilRes As Integer

        Try

            Dim idx As Integer
            If (lstView.Items.Count < 2) Then

                MessageBox.Show("Must be at least two files to merge", "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End If

            'Opening first file

            ilRes = XCPro40_Defs.PXCp_Init(nDocHandleInput, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)
            ilRes = XCPro40_Defs.PXCp_ReadDocumentW(nDocHandleInput, lstView.Items.Item(0).Text, 0)
            If PXCp_Error.IS_DS_FAILED(ilRes) Then Throw New Exception(PXCp_Error.GetDSErrorString(ilRes))

            For idx = 1 To lstView.Items.Count - 1 Step 1

                'Opening next file
                ilRes = XCPro40_Defs.PXCp_Init(nDocHandleCurrent, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)

                Dim strFileName As String
                strFileName = lstView.Items.Item(idx).Text
                ilRes = XCPro40_Defs.PXCp_ReadDocumentW(nDocHandleCurrent, strFileName, 0)
                If PXCp_Error.IS_DS_FAILED(ilRes) Then
                    XCPro40_Defs.PXCp_Delete(nDocHandleCurrent)
                    Throw New Exception(PXCp_Error.GetDSErrorString(ilRes))
                End If

                'Copy each page
                Dim pages(1) As XCPro40_Defs.PXCp_CopyPageRange
                ' One range covers the whole current document with zero-based pages, so a 5-page
                ' file gives StartPage 0 and EndPage 4. The pages array has two elements, but the
                ' insert call passes a count of 1, so only the first is used.
                pages(0).StartPage = 0

                'Get pages count for current document
                Dim PagesCount As Integer
                ilRes = XCPro40_Defs.PXCp_GetPagesCount(nDocHandleCurrent, PagesCount)
                pages(0).EndPage = PagesCount - 1

                pages(0).InsertBefore = -1

                'Copy pages from nDocHandleCurrent into nDocHandleInput
                ilRes = XCPro40_Defs.PXCp_InsertPagesTo(nDocHandleCurrent, nDocHandleInput, pages, _
                        1, 0)
                'Close current document
                XCPro40_Defs.PXCp_Delete(nDocHandleCurrent)
                ' The current handle is deleted before the insert result is checked, so a failed
                ' insert does not leave it open. The target handle is released in Finally.
                If PXCp_Error.IS_DS_FAILED(ilRes) Then Throw New Exception(PXCp_Error.GetDSErrorString(ilRes))

            Next

            'Save
            ilRes = XCPro40_Defs.PXCp_WriteDocumentW(nDocHandleInput, m_strToOutput, _
                        XCPro40_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
            If PXCp_Error.IS_DS_FAILED(ilRes) Then Throw New Exception(PXCp_Error.GetDSErrorString(ilRes))

        Catch Ex As Exception

            ' After an error the method returns from Catch, which skips setting DialogResult to OK
            ' and closing below. Finally still deletes the target handle.
            MessageBox.Show(Ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed merge closes the dialog without OK.
            Me.DialogResult = DialogResult.Cancel
            Return

        Finally
            XCPro40_Defs.PXCp_Delete(nDocHandleInput)
        End Try

        ' Reached only when every read, insert and the final write succeeded.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

#End Region

#Region " Functions "

    Private Sub DoResize()
        ' The file name column takes three quarters of the list width and the pages column the
        ' remaining quarter minus 4 pixels. On a 400-pixel list that gives 300 and 96.
        colFileName.Width = lstView.Width * 3 / 4
        colPages.Width = lstView.Width / 4 - 4
    End Sub

    Sub EnableAll()
        lstView.Enabled = True
        btnRemove.Enabled = True
        btnRemoveAll.Enabled = True
        lblOutputPDF.Enabled = True
        btnOutputPDF.Enabled = True
    End Sub

    ''' <summary>
    ''' Unlike EnableAll, this also disables OK, so after loading or after an error an output path
    ''' must be chosen again.
    ''' </summary>
    Sub DisableAll()
        lstView.Enabled = False
        btnRemove.Enabled = False
        btnRemoveAll.Enabled = False
        lblOutputPDF.Enabled = False
        btnOutputPDF.Enabled = False
        btnOK.Enabled = False
    End Sub

    ''' <summary>
    ''' The form starts with everything but Select disabled and with the columns sized to the list.
    ''' </summary>
    Private Sub frmMerge_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoResize()
        DisableAll()
    End Sub

    ''' <summary>
    ''' The caller reads the output path after the dialog closes; after a load error it has been
    ''' cleared by OnError.
    ''' </summary>
    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function

#End Region

#Region " Construction and initialisation "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

    End Sub

#End Region

End Class
#End Region
