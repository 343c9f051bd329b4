'*******************************************************************************
'*　This sample application demonstrates how to use the XCPro40 software
'*  library from Visual Basic .NET using PXCp API.
'*******************************************************************************

Public Class frmOptimization

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Opens the chosen PDF only to read its page count, adds a row for it and frees the document
    ''' handle; the file itself is not changed here.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        Me.openFileDlg.Filter = "PDF Files|*.pdf"

        If Windows.Forms.DialogResult.OK = openFileDlg.ShowDialog Then

            Try

                Dim hDoc As Integer
                Dim strFull As String
                Dim PagesCount, FileSize As Integer

                'init variables
                PagesCount = 0
                hDoc = 0
                FileSize = 0

                strFull = openFileDlg.FileName

                FileSize = GetFileSize(strFull)

                Dim pcode As Integer


                'XCPro40 initialization
                pcode = PXCp_Init(hDoc, g_RegKey, g_DevCode)

                'read document
                pcode = PXCp_ReadDocumentW(hDoc, strFull, 0)
                ' The handle is deleted before throwing, because the Catch block below does not
                ' release it.
                If PXCp_Error.IS_DS_FAILED(pcode) Then
                    PXCp_Delete(hDoc)
                    Throw New Exception(PXCp_Error.GetDSErrorString(pcode))
                End If

                'get document pages count
                pcode = PXCp_GetPagesCount(hDoc, PagesCount)

                ' The size passed here was read before the document was opened, so the row shows
                ' the file's size before optimization.
                AddToList(strFull, FileSize, PagesCount)

                EnableAll()

                'delete hDoc handle
                PXCp_Delete(hDoc)

            Catch ex As Exception

                ' Rows already in the list remain but are disabled along with the action buttons,
                ' until another file is added successfully.
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        End If

    End Sub

    Private Sub OnError()

        DisableAll()

    End Sub


    Sub EnableAll()

        Me.lstView.Enabled = True
        Me.btnRemove.Enabled = True
        Me.btnRemoveAll.Enabled = True
        Me.btnOK.Enabled = True
        Me.btnSelect.Enabled = True

    End Sub

    Sub DisableAll()

        Me.lstView.Enabled = False
        Me.btnRemove.Enabled = False
        Me.btnRemoveAll.Enabled = False
        Me.btnOK.Enabled = False
        ' Select is left enabled so the user can always add a file. This is the form's starting
        ' state, and it returns to it when the list becomes empty.
        Me.btnSelect.Enabled = True

    End Sub

    Sub AddToList(ByVal strFileName As String, ByVal FileSize As Integer, ByVal PagesCount As Integer)

        Dim TempStr As String
        Dim TempItem As ListViewItem

        TempItem = New ListViewItem

        TempItem.Text = strFileName
        ' The sub-item order fixes the columns as name, pages, then size. btnOK_Click later
        ' appends one more size column after these.
        TempItem.SubItems.Add(PagesCount.ToString)
        TempStr = GetSeparatedString(FileSize.ToString)
        TempItem.SubItems.Add(TempStr)

        lstView.Items.Add(TempItem)

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        ' Removal acts only when exactly one row is selected; zero or several selected rows show
        ' the prompt instead.
        If Me.lstView.SelectedItems.Count = 1 Then
            Dim LvItem As ListViewItem
            LvItem = Me.lstView.SelectedItems(0)

            Me.lstView.Items.Remove(LvItem)

            ' An empty list goes back to the disabled state, so Optimize cannot run with no files.
            If Me.lstView.Items.Count = 0 Then
                DisableAll()
            End If

        Else

            MessageBox.Show("Please select item", "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        Me.lstView.Items.Clear()

        DisableAll()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim docHANDLE As Integer
        Dim FileSize As Integer

        Try
            'Optimize - remove duplicate objects and named dests
            Dim i As Integer
            ' Each listed file is opened again by the path stored in its row text, optimized, and
            ' written back over the same path.
            For i = 0 To lstView.Items.Count - 1
                'XCPro40 initialization
                Dim pcode As Integer
                pcode = PXCp_Init(docHANDLE, g_RegKey, g_DevCode)

                'read document
                pcode = PXCp_ReadDocumentW(docHANDLE, lstView.Items.Item(i).Text, 0)
                If PXCp_Error.IS_DS_FAILED(pcode) Then
                    PXCp_Delete(docHANDLE)
                    ' The exception leaves the loop. Files processed before this one stay
                    ' overwritten and already show their new size, while later files are left
                    ' untouched.
                    Throw New Exception(PXCp_Error.GetDSErrorString(pcode))
                End If

                'Remove duplicate named destinations and embedded fonts
                pcode = PXCp_OptimizeFonts(docHANDLE, 0)

                'Remove Named Destinations
                pcode = PXCp_OptimizeRemoveNamedDests(docHANDLE)

                'Use the most compressed stream encoding method
                pcode = PXCp_OptimizeStreamCompression(docHANDLE)

                'write the document
                pcode = PXCp_WriteDocumentW(docHANDLE, lstView.Items.Item(i).Text, PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)

                'delete docHANDLE handle
                PXCp_Delete(docHANDLE)
                ' Only the write's result code is checked at this point. The handle is deleted
                ' first so it is freed whether the write succeeded or not.
                If PXCp_Error.IS_DS_FAILED(pcode) Then Throw New Exception(PXCp_Error.GetDSErrorString(pcode))

                FileSize = GetFileSize(lstView.Items.Item(i).Text)

                ' Adds the new size after the original size column, so each row shows its size
                ' before and after optimization.
                lstView.Items.Item(i).SubItems.Add(GetSeparatedString(FileSize.ToString))

            Next

            DisableAll()

            ' After a run only Remove All stays usable, along with Cancel. Clearing the list then
            ' calls DisableAll, which enables Select again for a new batch.
            btnSelect.Enabled = False
            btnRemoveAll.Enabled = True

            MessageBox.Show(Me, "Optimization complete", Text)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private Sub frmOptimization_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The list and action buttons start disabled until a file has been added.
        DisableAll()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
