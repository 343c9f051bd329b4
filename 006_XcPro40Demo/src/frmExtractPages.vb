' Implements a dialog that copies chosen pages of one PDF into a new PDF file. Picking an input
' file loads it into the handle m_pdf and reads its page count, and picking an output path enables
' OK. OK parses the page text into a sorted list with no repeats, copies those pages into a second
' handle and writes it out. The m_pdf value 0 means no document is held, and every path that drops
' a document deletes the handle first and then resets it to 0.
Imports System.IO
Public Class frmExtractPages

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "members"

    ''' <summary>
    ''' Handle to the loaded source document, or 0 when none is held.
    ''' </summary>
    Private m_pdf As Integer
    Private m_strFileName As String
    Private m_strToOutput As String
    ''' <summary>
    ''' Tracks whether EnableAll has run, so that a later load does not enable the controls again.
    ''' </summary>
    Private m_bEnabled As Boolean
    ''' <summary>
    ''' Page count of the loaded document, used by GetPagesArray as the highest page a user can ask
    ''' for.
    ''' </summary>
    Private m_PagesCount As Integer
    Private m_FileSize As Integer
#End Region

#Region "private methods"

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click

        openFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = openFileDlg.ShowDialog() Then
            Try

                Dim res As Integer
                m_strFileName = openFileDlg.FileName
                txtInputPDF.Text = m_strFileName

                ' Deletes any document left by an earlier pick before a new handle is created into
                ' m_pdf.
                If Not m_pdf = 0 Then
                    XCPro40_Defs.PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If

                ' Reads the file size before the load, so the size box is filled only if every
                ' later step succeeds.
                m_FileSize = XCPro40_Defs.GetFileSize(m_strFileName)

                'Create the instance of the component
                res = XCPro40_Defs.PXCp_Init(m_pdf, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)
                'Load the PDF file
                res = XCPro40_Defs.PXCp_ReadDocumentW(m_pdf, m_strFileName, 0)
                ' A failed read jumps to the Catch block, where OnError deletes the handle and
                ' greys the controls.
                If PXCp_Error.IS_DS_FAILED(res) Then Throw New Exception(PXCp_Error.GetDSErrorString(res))
                'Get the number pages of the document
                res = XCPro40_Defs.PXCp_GetPagesCount(m_pdf, m_PagesCount)
                'Display the pages.
                txtPages.Text = m_PagesCount.ToString()
                txtSize.Text = XCPro40_Defs.GetSeparatedString(m_FileSize.ToString())

                ' Only the first good load enables the controls, and later loads keep the controls
                ' as they are.
                If Not m_bEnabled Then EnableAll()

            Catch ex As Exception
                ' OnError runs before the message box, so the form is already reset while the
                ' message shows.
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub EnableAll()
        Dim ctrl As Control
        For Each ctrl In Controls
            ' The input controls stay usable, and btnOK is left alone so that it becomes enabled
            ' only once an output path exists.
            If ctrl.Name = "label1" Or _
                ctrl.Name = "txtInputPDF" Or _
                ctrl.Name = "btnInputPDF" Or _
                ctrl.Name = "btnCancel" Or _
                ctrl.Name = "btnOK" Then
                Continue For
            End If
            ctrl.Enabled = True
        Next
        m_bEnabled = True
        Return
    End Sub

    Private Sub DisableAll()
        Dim ctrl As Control
        For Each ctrl In Controls
            ' Unlike EnableAll, btnOK is not skipped here, so a failed load also disables OK.
            If ctrl.Name = "label1" Or _
                ctrl.Name = "txtInputPDF" Or _
                ctrl.Name = "btnInputPDF" Or _
                ctrl.Name = "btnCancel" Then
                Continue For
            End If
            ctrl.Enabled = False
        Next
        m_bEnabled = False
        Return
    End Sub

    Private Sub OnError()
        If m_pdf > 0 Then
            XCPro40_Defs.PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        ' Clearing both paths makes btnOK_Click do nothing until a new input and output are
        ' chosen.
        m_pdf = 0
        m_PagesCount = 0
        m_strFileName = ""
        m_strToOutput = ""
        DisableAll()
    End Sub

    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        ' Cancelling the save dialog leaves the earlier output path and OK state as they were.
        If DialogResult.OK = saveFileDlg.ShowDialog() Then
            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput
            btnOK.Enabled = True
        End If
        Return
    End Sub

    ''' <summary>
    ''' Lets the form's caller read the written path after the dialog returns DialogResult.OK.
    ''' </summary>
    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function

    Private Sub prepare_array(ByRef arr() As Integer, ByVal index As Integer, ByVal count As Integer)
        Dim len As Integer = arr.Length

        If (len - index) > count Then Exit Sub

        Dim temp_arr((len + count) * 2) As Integer
        arr.CopyTo(temp_arr, 0)
        arr = temp_arr
    End Sub

    Private Function DoFilter(ByVal str As String) As String
        If str(0) = "," Then str = str.Substring(1, str.Length - 1)
        If str(str.Length - 1) = "," Then str = str.Remove(str.Length - 1, 1)

        Dim len As Integer = str.Length
        Dim i As Integer
        Dim res As String = ""
        For i = 0 To len - 1
            If (str(i) >= "0"c And _
                str(i) <= "9"c) Or _
               (str(i) >= "a"c And _
                str(i) <= "z"c) Or _
               (str(i) >= "A"c And _
                str(i) <= "Z"c) Or _
               (str(i) = ","c) Or (str(i) = "-"c) Then
                res = res + str(i)
            End If
        Next
        Return res
    End Function

    ''' <summary>
    ''' Keeps only the digits, so "a1b2" gives 12 and a token without digits gives 0. A digit run
    ''' beyond Int32 range gives Int32.MaxValue.
    ''' </summary>
    Private Function DoIntFilter(ByVal str As String) As Integer
        Dim len As Integer = str.Length
        Dim i As Integer
        Dim res As String = ""
        For i = 0 To len - 1
            If (str(i) >= "0"c And _
                str(i) <= "9"c) Then
                res = res + str(i)
            End If
        Next
        If res = "" Then res = "0"
        Return CInt(Math.Min(Double.Parse(res), Int32.MaxValue))
    End Function

    ''' <summary>
    ''' Pages above max_value are clamped to max_value, and pages below 1 are dropped. With 6 pages,
    ''' "5-9" adds 5,6,6,6,6,6, and RemoveIdentity later merges the repeats.
    ''' </summary>
    Private Function GetPagesArray(ByVal strPages As String, ByVal max_value As Integer) As Integer()
        Dim lst As List(Of Integer) = New List(Of Integer)()
        Dim arr() As String = strPages.Split(","c)

        Dim page As Integer
        Dim item As String

        Dim i As Integer
        For i = 0 To arr.Length - 1
            item = arr(i)
            ' A token with no hyphen is one page. With 6 pages, "9" is clamped to 6 and "x" gives
            ' 0, which is dropped later.
            If item.IndexOf("-") <= -1 Then
                page = DoIntFilter(item)
                If page > max_value Then page = max_value
                lst.Add(page)
            Else
                Dim start_page As Integer = 0
                Dim end_page As Integer = 0
                Dim arr_range() As String = item.Split("-"c)

                ' Only the first two parts of a range are used, so "2-4-9" reads as 2 to 4. In
                ' "5-" the end is 0, so nothing is added.
                If arr_range.Length > 1 Then
                    start_page = DoIntFilter(arr_range(0))

                    If start_page > max_value Then start_page = max_value

                    end_page = DoIntFilter(arr_range(1))

                    If end_page > max_value Then end_page = max_value
                End If

                ' A reversed range such as "4-2" adds nothing, because the For loop does not run
                ' when the start is above the end. "-3" adds 0 to 3, and the 0 is then removed.
                If end_page > 0 Then
                    Dim j As Integer
                    For j = start_page To end_page
                        lst.Add(j)
                    Next
                End If
            End If
        Next
        ' Empty text splits into one empty token, which gives page 0. That page is removed here,
        ' so the caller gets an empty array. The same happens for every token when max_value is 0.
        lst.RemoveAll(Function(p) p < 1)
        lst.Sort()
        Return lst.ToArray()
    End Function

    ''' <summary>
    ''' Needs a sorted, non-empty array, because it reads arr(0) and only compares neighbours. The
    ''' first pass counts the distinct values and the second pass copies them. For example,
    ''' [2,2,5,5,5,7] counts 3 and gives [2,5,7].
    ''' </summary>
    Private Sub RemoveIdentity(ByRef arr() As Integer)
        Dim len As Integer = arr.Length
        Dim i As Integer

        Dim count As Integer = 1

        For i = 1 To len - 1
            If Not arr(i - 1) = arr(i) Then count += 1
        Next
        Dim res(count - 1) As Integer
        res(0) = arr(0)
        count = 1
        For i = 1 To len - 1
            If Not arr(i - 1) = arr(i) Then
                res(count) = arr(i)
                count += 1
            End If
        Next
        arr = res
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not m_strFileName = "" And Not m_strToOutput = "" Then
            Dim pageCount As Integer
            Dim arr() As Integer
            Dim res As Integer = -1
            Dim strPages As String = txtSelectedPage.Text
            Dim pdfInst As Integer

            arr = GetPagesArray(strPages, m_PagesCount)
            ' Returns before RemoveIdentity, which would fail on an empty array.
            If arr.Length = 0 Then
                MessageBox.Show(Me, "Setup pages to extract", Me.Text)
                Return
            End If
            RemoveIdentity(arr)

            pageCount = arr.Length
            'Create the instance of the component
            res = XCPro40_Defs.PXCp_Init(pdfInst, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)

            ' VB sizes an array by its upper bound, so there is one spare element. Only the first
            ' arr.Length entries are filled, and only that count is passed to the insert call.
            Dim rpArr(arr.Length) As XCPro40_Defs.PXCp_CopyPageRange

            Dim i As Integer
            For i = 0 To arr.Length - 1
                ' Turns the 1-based pages the user sees into 0-based indexes. Page 3 becomes a
                ' range of StartPage 2 to EndPage 2, so each entry copies one page, in ascending
                ' order.
                rpArr(i).StartPage = arr(i) - 1
                rpArr(i).EndPage = arr(i) - 1
                rpArr(i).InsertBefore = -1
            Next

            'Insert the selected pages into the new document
            res = XCPro40_Defs.PXCp_InsertPagesTo(m_pdf, _
                                        pdfInst, _
                                        rpArr, _
                                        arr.Length, _
                                        0)

            ' The write runs only if the insert succeeded. Either way, res ends up holding the
            ' first failure code, which the check below reports.
            If PXCp_Error.IS_DS_SUCCESSFUL(res) Then res = XCPro40_Defs.PXCp_WriteDocumentW(pdfInst, _
                                                m_strToOutput, _
                                                XCPro40_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, _
                                                0)
            ' The new document's handle is freed whether or not the write succeeded.
            XCPro40_Defs.PXCp_Delete(pdfInst)
            ' On failure the source stays loaded, so the user can change the pages or path and
            ' press OK again.
            If PXCp_Error.IS_DS_FAILED(res) Then
                PXCp_Error.ShowDSErrorString(Me, res)
                Return
            End If

            ' Zeroing the handle stops the Closing handler from deleting it a second time.
            XCPro40_Defs.PXCp_Delete(m_pdf)
            m_pdf = 0

            DialogResult = DialogResult.OK

            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmExtractPages_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Covers closing by Cancel or by the window frame while a document is still loaded. After
        ' a successful OK, m_pdf is already 0.
        If Not m_pdf = 0 Then
            XCPro40_Defs.PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        Return
    End Sub

    Private Class sorter
        Private Shared Function LeftChild(ByVal i As Integer) As Integer
            Return (2 * i + 1)
        End Function
        Private Shared Function GT(ByVal a As Integer, ByVal b As Integer) As Boolean
            Return (a > b)
        End Function
        Private Shared Function LT(ByVal a As Integer, ByVal b As Integer) As Boolean
            Return (a < b)
        End Function
        Private Shared Sub PERCDOWN(ByVal A() As Integer, ByVal i As Integer, ByVal N As Integer)
            Dim child As Integer
            Dim tmp As Integer

            tmp = A(i)
            While LeftChild(i) < N
                child = LeftChild(i)
                If Not child = N - 1 Then
                    If GT(A(child + 1), A(child)) Then
                        child = child + 1
                    End If
                End If
                If (LT(tmp, A(child))) Then
                    A(i) = A(child)
                Else
                    Exit While
                End If
                i = child
            End While
            A(i) = tmp
        End Sub

        Public Shared Sub sort(ByVal A() As Integer, ByVal N As Integer)
            Dim i As Integer = N \ 2
            Dim tmp As Integer

            While (i >= 0)
                PERCDOWN(A, i, N)
                i -= 1
            End While

            i = N - 1

            While (i >= 1)
                tmp = A(0)
                A(0) = A(i)
                A(i) = tmp
                PERCDOWN(A, 0, i)
                i -= 1
            End While

        End Sub
    End Class
#End Region

End Class
