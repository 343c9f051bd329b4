' Loads a PDF through the PXCp library, mirrors its bookmark outline into a TreeView, lets the
' user add, edit and delete bookmarks, and writes the result to a chosen output file. Each
' TreeNode's Tag holds the library's bookmark handle, so every tree action maps back to a library
' call on that handle. The document handle m_pdf is shared by all handlers: it is created when an
' input file is chosen and released after a successful save, on a load error, or when the form
' closes. Controls start disabled, are enabled once a document loads, and OK becomes usable only
' after an output path is picked.
Option Explicit On
Imports System.Runtime.InteropServices

Public Class frmOutlines
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Library document handle, 0 when no document is open; every path that releases it also sets
    ''' it back to 0 so it is not released twice.
    ''' </summary>
    Private m_pdf As Integer
    ''' <summary>
    ''' Filled from the loaded document and handed to frmAddOutline for both new and edited
    ''' bookmarks.
    ''' </summary>
    Private m_PagesCount As Integer
    Private m_strFileName As String
    ''' <summary>
    ''' Output path set in btnOutputPDF_Click and read by btnOK_Click and GetOutputStr.
    ''' </summary>
    Private m_strToOutput As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Returns the form to its no-document state after a load failure: releases the handle, clears
    ''' paths and count, and disables everything except the input-selection controls.
    ''' </summary>
    Private Sub OnError()
        If (m_pdf > 0) Then
            XCPro40_Defs.PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
        m_pdf = 0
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

                ' Releases any previously loaded document before Init writes a fresh handle into
                ' m_pdf, so choosing a second file does not leave the first one open.
                If m_pdf > 0 Then
                    XCPro40_Defs.PXCp_Delete(m_pdf)
                End If
                Dim rc As Integer
                rc = XCPro40_Defs.PXCp_Init(m_pdf, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)
                rc = XCPro40_Defs.PXCp_ReadDocumentW(m_pdf, m_strFileName, 0)
                ' A failed read throws, and the Catch below sends control to OnError, which
                ' releases the handle created just above.
                If PXCp_Error.IS_DS_FAILED(rc) Then Throw New Exception(PXCp_Error.GetDSErrorString(rc))
                rc = XCPro40_Defs.PXCp_GetPagesCount(m_pdf, m_PagesCount)

                ' Clears the previous file's nodes before the outline is rebuilt.
                treeView.Nodes.Clear()
                EnableAll()

                Dim firstBM As Integer
                ' If the document has no outline this call fails and the tree stays empty, with
                ' the controls still enabled.
                rc = XCPro40_Defs.PXCp_GetRootBMItem(m_pdf, firstBM)
                If PXCp_Error.IS_DS_SUCCESSFUL(rc) Then
                    ReadOutline(firstBM, Nothing, Nothing)
                End If
            Catch exp As Exception
                OnError()
                MessageBox.Show(exp.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Recursive walk of one bookmark: adds its node, recurses into its first child with that node
    ''' as parent, then into its next sibling with the same parent, and returns the node or Nothing.
    ''' Siblings are reached by recursion rather than a loop, so stack depth grows with sibling
    ''' count as well as nesting.
    ''' </summary>
    Public Function ReadOutline(ByVal bmHandle As Integer, _
        ByVal NodeParent As TreeNode, _
        ByVal NodeInsertAfter As TreeNode) As TreeNode
        ' First, obtain length for Title
        Dim BMInfo As New XCPro40_Defs.PXCp_BMInfo
        BMInfo.cbSize = Marshal.SizeOf(BMInfo)
        BMInfo.Mask = 118

        Dim rc As Integer = XCPro40_Defs.PXCp_BMGetItemInfo(m_pdf, bmHandle, BMInfo)
        If PXCp_Error.IS_DS_FAILED(rc) Then
            Return Nothing
        End If

        Dim treeNode As TreeNode = Nothing
        ' Two-call pattern: the second call fills an unmanaged buffer sized from LengthOfTitle;
        ' for a title of length 5 a 5-character placeholder string is copied out, and
        ' StringToHGlobalUni adds a null terminator, giving 12 bytes.
        If BMInfo.LengthOfTitle <> 0 Then
            Dim tmpTitleBuffW As String = New String(ChrW(&H48), BMInfo.LengthOfTitle)
            BMInfo.TitleW = Marshal.StringToHGlobalUni(tmpTitleBuffW)

            rc = XCPro40_Defs.PXCp_BMGetItemInfo(m_pdf, bmHandle, BMInfo)
            If PXCp_Error.IS_DS_FAILED(rc) Then
                ' The unmanaged buffer is freed on both the failure and the success path.
                Marshal.FreeHGlobal(BMInfo.TitleW)
                Return Nothing
            End If

            tmpTitleBuffW = Marshal.PtrToStringUni(BMInfo.TitleW)
            Marshal.FreeHGlobal(BMInfo.TitleW)

            If (NodeParent Is Nothing) Then
                treeNode = treeView.Nodes.Add(tmpTitleBuffW)
            Else
                treeNode = NodeParent.Nodes.Add(tmpTitleBuffW)
            End If
            ' btnNew_Click, btnDelete_Click and btnEdit_Click read this handle back with CInt.
            treeNode.Tag = bmHandle
        End If

        Dim bmChild As Integer
        rc = XCPro40_Defs.PXCp_BMGetItem(m_pdf, bmHandle, XCPro40_Defs.PXCp_OutlinePos.PBM_CHILD, bmChild)
        If PXCp_Error.IS_DS_SUCCESSFUL(rc) Then
            ' Children hang under this node. When the bookmark has no title, treeNode is
            ' Nothing, so its children land at the tree root.
            ReadOutline(bmChild, treeNode, Nothing)
        End If

        Dim bmNext As Integer
        rc = XCPro40_Defs.PXCp_BMGetItem(m_pdf, bmHandle, XCPro40_Defs.PXCp_OutlinePos.PBM_NEXT, bmNext)
        If PXCp_Error.IS_DS_SUCCESSFUL(rc) Then
            ' Siblings get NodeParent, not treeNode, so they appear beside this node rather than
            ' under it.
            ReadOutline(bmNext, NodeParent, Nothing)
        End If

        ' Runs after the child recursion, so the node already holds its children; a bOpen of 1
        ' expands it, and any other value collapses it.
        If treeNode IsNot Nothing Then
            If BMInfo.bOpen = 1 Then
                treeNode.Expand()
            Else
                treeNode.Collapse()
            End If
        End If

        Return treeNode
    End Function

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' The new bookmark is inserted relative to the selected node's handle and shown in the
        ' tree as that node's child.
        Dim treeNode As TreeNode = treeView.SelectedNode
        If treeNode Is Nothing Then
            MessageBox.Show(Me, "Select node to delete", Me.Text)
        Else
            Dim dlg As New frmAddOutline(False, m_PagesCount)

            If DialogResult.OK = dlg.ShowDialog(Me) Then
                Dim info As New XCPro40_Defs.PXCp_BMInfo
                Dim dest As New XCPro40_Defs.PXCp_BMDestination
                info.cbSize = Marshal.SizeOf(info)
                info.Mask = 118

                dest.DestType = dlg.m_OutlineDest
                dest.Mask = 0
                dest.Left = dlg.m_Left
                dest.Top = dlg.m_Top
                dest.Right = dlg.m_Right
                dest.Bottom = dlg.m_Bottom
                dest.Zoom = dlg.m_Zoom
                ' The destination carries either a page number or a URL; only the URL case
                ' allocates unmanaged memory and sets LengthOfURL, which the cleanup below uses to
                ' decide whether to free it.
                If dlg.m_bPointPage Then
                    dest.PageNumber = dlg.m_Page
                Else
                    dest.URL = Marshal.StringToHGlobalUni(dlg.m_Url)
                    dest.LengthOfURL = dlg.m_Url.Length
                End If

                info.TitleW = Marshal.StringToHGlobalUni(dlg.m_sTitle)
                info.LengthOfTitle = dlg.m_sTitle.Length

                info.bOpen = dlg.m_bOpen
                info.Style = dlg.m_Style
                info.Color = dlg.m_nColor
                info.Destination = dest

                Dim newhandle As Integer
                ' Both unmanaged strings are freed right after the call, whether or not it
                ' succeeded.
                Dim rc As Integer = XCPro40_Defs.PXCp_BMInsertItem(m_pdf, CInt(treeNode.Tag), 6, newhandle, info)
                Marshal.FreeHGlobal(info.TitleW)
                If dest.LengthOfURL <> 0 Then
                    Marshal.FreeHGlobal(info.Destination.URL)
                End If
                If PXCp_Error.IS_DS_FAILED(rc) Then
                    PXCp_Error.ShowDSErrorString(Me, rc)
                    Return
                End If
                ' The tree is changed only after the library insert succeeds, and the new node's
                ' Tag holds the handle that call returned.
                Dim node As TreeNode = treeNode.Nodes.Add(dlg.m_sTitle)
                node.Tag = newhandle
            End If
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim treeNode As TreeNode = treeView.SelectedNode
        If treeNode Is Nothing Then
            MessageBox.Show(Me, "Select node to delete", Me.Text)
        Else
            ' Removing a TreeNode also removes its whole subtree from the view.
            Dim rc As Integer = XCPro40_Defs.PXCp_BMDeleteItem(m_pdf, CInt(treeNode.Tag))
            treeView.Nodes.Remove(treeNode)
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim treeNode As TreeNode = treeView.SelectedNode
        If treeNode Is Nothing Then
            MessageBox.Show(Me, "Select node to delete", Me.Text)
        Else
            Dim BMInfo As New XCPro40_Defs.PXCp_BMInfo
            BMInfo.cbSize = Marshal.SizeOf(BMInfo)
            BMInfo.Mask = 118

            ' Same two-call title read as in ReadOutline; a failure on the first call shows the
            ' error and leaves the bookmark untouched.
            Dim rc As Integer = XCPro40_Defs.PXCp_BMGetItemInfo(m_pdf, CInt(treeNode.Tag), BMInfo)
            If PXCp_Error.IS_DS_FAILED(rc) Then
                PXCp_Error.ShowDSErrorString(Me, rc)
                Return
            End If

            Dim tmpTitleBuffW As String = ""
            If BMInfo.LengthOfTitle > 0 Then
                tmpTitleBuffW = New String(ChrW(&H48), BMInfo.LengthOfTitle)
                BMInfo.TitleW = Marshal.StringToHGlobalUni(tmpTitleBuffW)
                rc = XCPro40_Defs.PXCp_BMGetItemInfo(m_pdf, CInt(treeNode.Tag), BMInfo)
                tmpTitleBuffW = Marshal.PtrToStringUni(BMInfo.TitleW)
                Marshal.FreeHGlobal(BMInfo.TitleW)
            End If

            ' Prefills the dialog with the bookmark's current values; frmAddOutline receives True
            ' here and False in btnNew_Click.
            Dim dlg As New frmAddOutline(True, m_PagesCount)
            dlg.m_sTitle = tmpTitleBuffW
            dlg.m_bOpen = BMInfo.bOpen
            dlg.m_Style = BMInfo.Style
            dlg.m_nColor = BMInfo.Color

            dlg.m_OutlineDest = BMInfo.Destination.DestType
            dlg.m_Page = BMInfo.Destination.PageNumber
            dlg.m_Left = BMInfo.Destination.Left
            dlg.m_Top = BMInfo.Destination.Top
            dlg.m_Right = BMInfo.Destination.Right
            dlg.m_Bottom = BMInfo.Destination.Bottom
            dlg.m_Zoom = BMInfo.Destination.Zoom
            dlg.m_Url = Marshal.PtrToStringUni(BMInfo.Destination.URL)

            If DialogResult.OK = dlg.ShowDialog(Me) Then
                Dim dest As New XCPro40_Defs.PXCp_BMDestination
                dest.DestType = dlg.m_OutlineDest
                dest.Mask = 0
                dest.Left = dlg.m_Left
                dest.Top = dlg.m_Top
                dest.Right = dlg.m_Right
                dest.Bottom = dlg.m_Bottom
                dest.Zoom = dlg.m_Zoom
                If dlg.m_bPointPage Then
                    dest.PageNumber = dlg.m_Page
                Else
                    dest.URL = Marshal.StringToHGlobalUni(dlg.m_Url)
                    dest.LengthOfURL = dlg.m_Url.Length
                End If

                BMInfo.TitleW = Marshal.StringToHGlobalUni(dlg.m_sTitle)
                treeNode.Text = dlg.m_sTitle
                BMInfo.LengthOfTitle = dlg.m_sTitle.Length
                BMInfo.bOpen = dlg.m_bOpen
                BMInfo.Style = dlg.m_Style
                BMInfo.Color = dlg.m_nColor
                BMInfo.Destination = dest

                ' Writes the edited values back under the same handle, after which the title and
                ' any URL buffer are freed.
                rc = XCPro40_Defs.PXCp_BMSetItemInfo(m_pdf, CInt(treeNode.Tag), BMInfo)
                Marshal.FreeHGlobal(BMInfo.TitleW)
                If dest.LengthOfURL <> 0 Then
                    Marshal.FreeHGlobal(BMInfo.Destination.URL)
                End If

            End If
        End If
    End Sub

    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = saveFileDlg.ShowDialog() Then
            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput
            ' OK becomes usable only here, because btnOK_Click writes to m_strToOutput.
            btnOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Matching is by control Name, so renaming any listed control changes which ones are toggled;
    ''' btnOK is skipped here so it stays disabled until an output path is chosen.
    ''' </summary>
    Private Sub EnableAll()
        Dim ctl As Control
        For Each ctl In Controls
            If ctl.Name = "label1" Or ctl.Name = "txtInputPDF" Or _
               ctl.Name = "btnInputPDF" Or ctl.Name = "btnCancel" Or _
               ctl.Name = "btnOK" Then
            Else
                ctl.Enabled = True
            End If

        Next
    End Sub
    ''' <summary>
    ''' Keeps input selection and Cancel usable while disabling everything else, including btnOK.
    ''' </summary>
    Private Sub DisableAll()
        Dim ctl As Control
        For Each ctl In Controls
            If ctl.Name = "label1" Or ctl.Name = "txtInputPDF" Or _
               ctl.Name = "btnInputPDF" Or ctl.Name = "btnCancel" Then
            Else
                ctl.Enabled = False
            End If

        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim rc As Integer = 0
        ' The overwrite disposition replaces any existing file at the chosen path.
        rc = XCPro40_Defs.PXCp_WriteDocumentW( _
                    m_pdf, _
                    m_strToOutput, _
                    XCPro40_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, _
                    0)
        If PXCp_Error.IS_DS_FAILED(rc) Then
            PXCp_Error.ShowDSErrorString(Me, rc)
            Return
        End If
        ' The document is released here, and the zeroed handle makes frmOutlines_Closed skip it.
        XCPro40_Defs.PXCp_Delete(m_pdf)
        m_pdf = 0
        ' Setting DialogResult closes a form shown with ShowDialog, and the caller can then read
        ' the saved path through GetOutputStr.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Returns an empty string after OnError, and Nothing if no output path was ever chosen.
    ''' </summary>
    Public Function GetOutputStr() As String
        Return m_strToOutput
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing raises frmOutlines_Closed, which releases any document still open.
        Close()
    End Sub

    ''' <summary>
    ''' The form opens with only the input-selection controls and Cancel active.
    ''' </summary>
    Private Sub frmOutlines_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisableAll()
    End Sub

    Private Sub frmOutlines_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The nonzero check skips a handle already released by btnOK_Click or OnError.
        If m_pdf <> 0 Then
            XCPro40_Defs.PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
    End Sub
End Class
