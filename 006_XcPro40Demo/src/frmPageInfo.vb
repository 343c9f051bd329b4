''' <summary>
''' A window that opens a PDF with the XCPro40 library and shows one page's box rectangle, its
''' rotation and the document's standard info fields. Opening a file releases any handle held in
''' m_pdf, reads the new file, sets the page spinner's range to the page count and enables the
''' controls. After that, any change to the page number or the chosen box calls DisplayPageInfo,
''' which reads values through the handle in m_pdf.
''' </summary>
Public Class frmPageInfo

    Private m_PagesCount As Integer
    ''' <summary>
    ''' Kept in the same order as the combo items added on load, so the combo's SelectedIndex picks
    ''' the matching box, e.g. index 2 is the bleed box.
    ''' </summary>
    Private m_nBoxes() As XCPro40_Defs.PXC_PageBox = _
        New XCPro40_Defs.PXC_PageBox() {XCPro40_Defs.PXC_PageBox.PB_MediaBox, _
                                        XCPro40_Defs.PXC_PageBox.PB_CropBox, _
                                        XCPro40_Defs.PXC_PageBox.PB_BleedBox, _
                                        XCPro40_Defs.PXC_PageBox.PB_TrimBox, _
                                        XCPro40_Defs.PXC_PageBox.PB_ArtBox}

#Region " Methods "

    Private m_pdf As Integer
    Private m_strFileName As String

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = openFileDlg.ShowDialog() Then
            Try
                m_strFileName = openFileDlg.FileName
                txtInputPDF.Text = m_strFileName

                ' Releases the previously opened document before the handle is initialized again,
                ' so opening a second file does not keep the first one loaded.
                If m_pdf <> 0 Then
                    XCPro40_Defs.PXCp_Delete(m_pdf)
                End If

                Dim err As Integer
                err = XCPro40_Defs.PXCp_Init(m_pdf, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)

                err = XCPro40_Defs.PXCp_ReadDocumentW(m_pdf, m_strFileName, 0)
                ' A failed read throws, and the catch below shows the library's error text while
                ' the controls keep their earlier state.
                If PXCp_Error.IS_DS_FAILED(err) Then Throw New Exception(PXCp_Error.GetDSErrorString(err))
                err = XCPro40_Defs.PXCp_GetPagesCount(m_pdf, m_PagesCount)

                ' The spinner counts pages from 1 up to the page count, while the library uses
                ' zero-based indexes (see DisplayPageInfo).
                udPageNum.Minimum = 1
                udPageNum.Maximum = m_PagesCount
                udPageNum.Increment = 1

                EnableAll(True)
                DisplayPageInfo()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        End If
    End Sub

    Private Sub EnableAll(ByVal bEnabled As Boolean)
        For Each ctrl As Control In Me.Controls
            ' Only the form's direct child controls are visited; label1 and label11 are skipped
            ' and keep their current state.
            If TypeOf ctrl Is Label Or TypeOf ctrl Is TextBox Or TypeOf ctrl Is GroupBox Or TypeOf ctrl Is ComboBox Then
                If ctrl.Name <> "label1" AndAlso ctrl.Name <> "label11" Then
                    ctrl.Enabled = bEnabled
                End If
            End If
            'enable pagenum numupdown
            udPageNum.Enabled = bEnabled
        Next
    End Sub

    Private Sub DisplayPageInfo()
        Dim nRot As Integer = 0
        Dim nPageInd As Integer = 0
        Dim currBox As XCPro40_Defs.PXC_PageBox
        Dim rect As XCPro40_Defs.PXC_RectF
        Dim err As Integer = 0

        ' Converts the one-based spinner value to a page index, e.g. page 3 gives index 2.
        nPageInd = CType(udPageNum.Value, Integer) - 1
        currBox = m_nBoxes(cmbCoords.SelectedIndex)
        err = XCPro40_Defs.PXCp_PageGetBox(m_pdf, nPageInd, currBox, rect)
        err = XCPro40_Defs.PXCp_PageGetRotate(m_pdf, nPageInd, nRot)

        txtLeft.Text = rect.left.ToString
        txtRight.Text = rect.right.ToString
        txtTop.Text = rect.top.ToString
        txtBottom.Text = rect.bottom.ToString
        txtRotateAngle.Text = nRot.ToString

        ' These info fields belong to the whole document but are read again on every page or box
        ' change.
        txtTitle.Text = GetInfo(XCPro40_Defs.PXC_StdInfoField.InfoField_Title)
        txtAuthor.Text = GetInfo(XCPro40_Defs.PXC_StdInfoField.InfoField_Author)
        txtSubject.Text = GetInfo(XCPro40_Defs.PXC_StdInfoField.InfoField_Subject)
        txtKeywords.Text = GetInfo(XCPro40_Defs.PXC_StdInfoField.InfoField_Keywords)
        txtCreator.Text = GetInfo(XCPro40_Defs.PXC_StdInfoField.InfoField_Creator)
        txtProducer.Text = GetInfo(XCPro40_Defs.PXC_StdInfoField.InfoField_Producer)
    End Sub

    ''' <summary>
    ''' Calls the library twice: the first call with an empty buffer reports the text length, then a
    ''' string of that many spaces is passed so the second call can fill it. An empty string comes
    ''' back if either call fails or the length is zero.
    ''' </summary>
    Private Function GetInfo(ByVal field As XCPro40_Defs.PXC_StdInfoField) As String
        Dim buf As String = ""
        Dim len As Integer = 0
        Dim err As Integer = XCPro40_Defs.PXCp_GetDocumentInfoW(m_pdf, field, buf, len)
        If PXCp_Error.IS_DS_SUCCESSFUL(err) And (len > 0) Then
            buf = New String(" "c, len)
            err = XCPro40_Defs.PXCp_GetDocumentInfoW(m_pdf, field, buf, len)
            If PXCp_Error.IS_DS_SUCCESSFUL(err) And (len > 0) Then
                Return buf
            End If
        End If
        Return ""
    End Function

#End Region

#Region " Handlers "

    Private Sub cmbCoords_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCoords.SelectedIndexChanged
        DisplayPageInfo()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub udPageNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udPageNum.ValueChanged
        DisplayPageInfo()
    End Sub

    Private Sub frmPageInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Controls stay disabled until a PDF has been opened successfully.
        EnableAll(False)
        Dim items() As String = New String() {"Media Box", "Crop Box", "Bleed Box", "Trim Box", "Art Box"}
        Me.cmbCoords.Items.AddRange(items)
        ' Makes the media box the initially shown box.
        Me.cmbCoords.SelectedIndex = 0
    End Sub

#End Region

End Class
