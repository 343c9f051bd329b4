' Lets the user pick one demo operation with radio buttons, then opens that operation's dialog
' when Next is pressed. Each option's CheckedChanged handler stores a number from 1 to 13 in
' m_Selected and enables chkRun only for some operations. btnNext_Click maps that number to a
' dialog form, shows it modally, asks most dialogs for an output file name through GetOutputStr,
' and disposes the dialog. If the dialog returns OK, chkRun is checked and a name came back,
' ViewPdf hands the file to the shell to open.
Partial Public Class frmMain

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

	''' <summary>
	''' Win32 shell call used by ViewPdf, which lets the system open the file in whatever program is
	''' associated with it.
	''' </summary>
	Public Declare Function ShellExecute Lib "shell32" (ByVal hwnd As Int32, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Int32) As Int32

	''' <summary>
	''' Number of the chosen operation, written by the option handlers and read by btnNext_Click; it
	''' stays 0 until an option is checked.
	''' </summary>
	Dim m_Selected As Integer

#Region "Private methods"

	''' <summary>
	''' Every option handler follows this pattern: store its own operation number, then enable or
	''' disable chkRun.
	''' </summary>
	Private Sub optMerge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMerge.CheckedChanged
		m_Selected = 1
		chkRun.Enabled = True


	End Sub

	Private Sub optOptimization_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOptimization.CheckedChanged
		m_Selected = 2
		chkRun.Enabled = False
	End Sub

	Private Sub optExtractPages_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExtractPages.CheckedChanged
		m_Selected = 3
		chkRun.Enabled = True
	End Sub

	Private Sub optExtractImages_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExtractImages.CheckedChanged
		m_Selected = 4
		chkRun.Enabled = False
	End Sub

	Private Sub optPageInfo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPageInfo.CheckedChanged
		m_Selected = 5
		chkRun.Enabled = False
	End Sub

	Private Sub optRotatePage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRotatePage.CheckedChanged
		m_Selected = 6
		chkRun.Enabled = True
	End Sub

	Private Sub rdoOutlines_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoOutlines.CheckedChanged
		m_Selected = 7
		chkRun.Enabled = True
	End Sub

	Private Sub optAddWatermark_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAddWatermark.CheckedChanged
		m_Selected = 8
		chkRun.Enabled = True
	End Sub

	Private Sub optPDFVer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPDFVer.CheckedChanged
		m_Selected = 9
		chkRun.Enabled = False
	End Sub

	Private Sub optCropPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCropPage.CheckedChanged
		m_Selected = 10
		chkRun.Enabled = True
	End Sub

	Private Sub optCopyPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCopyPage.CheckedChanged
		m_Selected = 11
		chkRun.Enabled = True
	End Sub

	Private Sub optRemovePage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRemovePage.CheckedChanged
		m_Selected = 12
		chkRun.Enabled = True
	End Sub
	''' <summary>
	''' For example, with Rotate chosen (6), frmRotatePage is shown, its GetOutputStr value becomes
	''' outname, and if the user pressed OK with chkRun checked, that file is opened.
	''' </summary>
	Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
		Dim result As DialogResult
		Dim outname As String = ""

		result = DialogResult.OK
		Dim frm As Form

		Select Case m_Selected
			Case 1
				frm = New frmMerge()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmMerge).GetOutputStr()                'Public methods can be called from child form

			' Optimization, page info, PDF version and text extraction return no file name, so
			' outname stays empty and the view step is skipped.
			Case 2
				frm = New frmOptimization()
				result = frm.ShowDialog(Me)
				outname = ""

			Case 3
				frm = New frmExtractPages()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmExtractPages).GetOutputStr()

			Case 4
				frm = New frmExtractImages()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmExtractImages).GetOutputStr()

			Case 5
				frm = New frmPageInfo()
				result = frm.ShowDialog(Me)
				outname = ""

			Case 6
				frm = New frmRotatePage()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmRotatePage).GetOutputStr()

			Case 7
				frm = New frmOutlines()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmOutlines).GetOutputStr()

			Case 8
				frm = New frmWatermark()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmWatermark).GetOutputStr()

			Case 9
				frm = New frmPDFVer()
				result = frm.ShowDialog(Me)
				outname = ""

			Case 10
				frm = New frmCropPage()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmCropPage).GetOutputStr()

			Case 11
				frm = New frmCopyPage()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmCopyPage).GetOutputStr()

			Case 12
				frm = New frmRemove()
				result = frm.ShowDialog(Me)
				outname = CType(frm, frmRemove).GetOutputStr()

			Case 13
				frm = New frmTextExtraction()
				result = frm.ShowDialog(Me)
				outname = ""
		End Select
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed here,
		' after its output name has been read.
		frm.Dispose()

		If result = DialogResult.OK Then
			' Both conditions must hold; chkRun keeps its checked state even while disabled, so
			' the empty outname is what stops viewing for operations 2, 5, 9 and 13.
			If chkRun.Checked And "" <> outname Then
				ViewPdf(outname)
			End If
		End If

	End Sub

#End Region


    ''' <summary>
    ''' A show flag of 1 displays the opened window at its normal size and position; the zero handle
    ''' gives it no owner window.
    ''' </summary>
    Public Sub ViewPdf(ByVal filename As String)
        ShellExecute(0, "open", filename, "", "", 1)

    End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		Me.Close()
	End Sub

	''' <summary>
	''' The about box uses the same show-then-dispose pattern as the operation dialogs.
	''' </summary>
	Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
		Dim about As frmAbout
		about = New frmAbout()
		about.ShowDialog(Me)
		about.Dispose()
	End Sub

	''' <summary>
	''' Text extraction is operation 13, the last case in btnNext_Click.
	''' </summary>
	Private Sub rdoTextExtract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTextExtract.CheckedChanged
		m_Selected = 13
		chkRun.Enabled = False
	End Sub
End Class
