' Converts a loaded PDF to a different PDF specification version and saves it under a new name.
' Choosing an input creates a document handle, reads the file's current version and lists every
' other version in the combo. Choosing an output enables OK, which sets the chosen version, writes
' the file and releases the handle. The handle in m_pdf, the current version and the output path
' are kept in fields between these clicks, so the steps must run in that order.
Option Strict Off
Option Explicit On

Public Class frmPDFVer
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Library document handle, where zero means none is loaded; it is created in btnInput_Click
    ''' and released by OnError or btnOK_Click.
    ''' </summary>
    Private m_pdf As Integer
    Private m_CurVer As XCPro40_Defs.PXC_SpecVersion

    ''' <summary>
    ''' Parallel to m_iVers: the label at index i names the version at the same index, and both
    ''' arrays are indexed by a version's offset from PXC_Version_1_0.
    ''' </summary>
    Private m_sVers() As String = New String() {"Ver. 1.0", "Ver. 1.1", "Ver. 1.2", "Ver. 1.3", _
        "Ver. 1.4", "Ver. 1.5", "Ver. 1.6"}

    Private m_iVers() As Integer = New Integer() {XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_0, _
        XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_1, XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_2, _
        XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_3, XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_4, _
        XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_5, XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_6}

    Private m_strToOutput As String

    ''' <summary>
    ''' Lists every version except the current one and preselects the entry at the current version's
    ''' offset. With the current version at index 3 ("Ver. 1.3"), the list is 1.0, 1.1, 1.2, 1.4,
    ''' 1.5, 1.6 and index 3 selects "Ver. 1.4". At index 6 the list has six entries, so the index
    ''' is clamped to 5 ("Ver. 1.5").
    ''' </summary>
    Public Sub LoadComboVersions()
        cmbNewVer.Items.Clear()

        Dim i As Integer
        For i = 0 To m_iVers.Length - 1
            If m_iVers(i) <> m_CurVer Then
                cmbNewVer.Items.Add(m_sVers(i))
            End If
        Next i

        Dim sel As Integer = m_CurVer - XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_0
        If sel >= cmbNewVer.Items.Count Then
            sel = cmbNewVer.Items.Count - 1
        End If
        cmbNewVer.SelectedIndex = sel
    End Sub

    Public Sub EnableAll(ByVal bEnable As Boolean)
        Dim c As Control
        For Each c In Me.Controls
            c.Enabled = bEnable
            ' Labels, Cancel and Input stay enabled, so the user can always pick another file or
            ' close the form.
            If TypeOf (c) Is Label Or c.Name = "btnCancel" Or c.Name = "btnInput" Then
                c.Enabled = True
            End If
            ' OK is disabled on every call, so an output must be chosen after each input load
            ' before converting.
            btnOK.Enabled = False
        Next
    End Sub

    Private Sub btnInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInput.Click
        openFileDlg.Filter = "PDF Files|*.pdf"

        If DialogResult.OK = openFileDlg.ShowDialog() Then
            Try
                Dim strInput As String = openFileDlg.FileName
                txtInput.Text = strInput

                ' Frees the previously loaded document so each load starts from a new handle.
                If m_pdf <> 0 Then
                    XCPro40_Defs.PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If

                Dim rv As Integer = XCPro40_Defs.PXCp_Init(m_pdf, XCPro40_Defs.g_RegKey, XCPro40_Defs.g_DevCode)

                'load the doc
                rv = XCPro40_Defs.PXCp_ReadDocumentW(m_pdf, strInput, 0)
                ' A failed read goes to the Catch, where OnError releases the handle and disables
                ' the controls.
                If PXCp_Error.IS_DS_FAILED(rv) Then Throw New Exception(PXCp_Error.GetDSErrorString(rv))

                XCPro40_Defs.PXCp_GetSpecVersion(m_pdf, m_CurVer)

                txtCurVer.Text = m_sVers(m_CurVer - XCPro40_Defs.PXC_SpecVersion.PXC_Version_1_0)

                cmbNewVer.Enabled = True

                LoadComboVersions()
                EnableAll(True)

            Catch ex As Exception
                OnError()
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub OnError()
        If m_pdf > 0 Then
            XCPro40_Defs.PXCp_Delete(m_pdf)
            m_pdf = 0
        End If

        m_pdf = 0
        EnableAll(False)
    End Sub

    Private Sub btnOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutput.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        If DialogResult.OK = saveFileDlg.ShowDialog() Then
            m_strToOutput = saveFileDlg.FileName
            txtOutput.Text = m_strToOutput
            btnOK.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Finds the selected label's position in m_sVers to get the matching version value from
    ''' m_iVers.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sSelected As String = cmbNewVer.SelectedItem.ToString()
        Dim ind As Integer = -1, i As Integer

        For i = 0 To m_sVers.Length - 1
            If m_sVers(i) = sSelected Then
                ind = i
                Exit For
            End If
        Next

        If ind = -1 Then
            MessageBox.Show(Me, "Unknown error", Me.Text)
            Exit Sub
        End If

        'set the version of the doc
        Dim rv As Integer = XCPro40_Defs.PXCp_SetSpecVersion(m_pdf, m_iVers(ind))
        ' The write runs only if setting the version succeeded, and it overwrites any existing
        ' output file.
        If PXCp_Error.IS_DS_SUCCESSFUL(rv) Then rv = XCPro40_Defs.PXCp_WriteDocumentW(m_pdf, m_strToOutput, _
            XCPro40_Defs.PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
        If PXCp_Error.IS_DS_FAILED(rv) Then
            PXCp_Error.ShowDSErrorString(Me, rv)
            DialogResult = DialogResult.Cancel
        End If
        ' The handle is released whether or not the write worked, so another conversion needs the
        ' input loaded again.
        XCPro40_Defs.PXCp_Delete(m_pdf)
        m_pdf = 0
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmPDFVer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableAll(False)
    End Sub

End Class
