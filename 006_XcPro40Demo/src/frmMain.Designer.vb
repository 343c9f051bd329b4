Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	' Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	' NOTE: The following procedure is required by the Windows Form Designer
	' It can be modified using the Windows Form Designer.  
	' Do not modify it using the code editor.
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnNext As System.Windows.Forms.Button
	Friend WithEvents chkRun As System.Windows.Forms.CheckBox
	Friend WithEvents optRemovePage As System.Windows.Forms.RadioButton
	Friend WithEvents optCopyPage As System.Windows.Forms.RadioButton
	Friend WithEvents optCropPage As System.Windows.Forms.RadioButton
	Friend WithEvents optPDFVer As System.Windows.Forms.RadioButton
	Friend WithEvents optAddWatermark As System.Windows.Forms.RadioButton
	Friend WithEvents rdoOutlines As System.Windows.Forms.RadioButton
	Friend WithEvents optRotatePage As System.Windows.Forms.RadioButton
	Friend WithEvents optPageInfo As System.Windows.Forms.RadioButton
	Friend WithEvents optExtractImages As System.Windows.Forms.RadioButton
	Friend WithEvents optExtractPages As System.Windows.Forms.RadioButton
	Friend WithEvents optOptimization As System.Windows.Forms.RadioButton
	Friend WithEvents optMerge As System.Windows.Forms.RadioButton
	Friend WithEvents btnAbout As System.Windows.Forms.Button
	Friend WithEvents rdoTextExtract As System.Windows.Forms.RadioButton
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnNext = New System.Windows.Forms.Button()
		Me.chkRun = New System.Windows.Forms.CheckBox()
		Me.optRemovePage = New System.Windows.Forms.RadioButton()
		Me.optCopyPage = New System.Windows.Forms.RadioButton()
		Me.optCropPage = New System.Windows.Forms.RadioButton()
		Me.optPDFVer = New System.Windows.Forms.RadioButton()
		Me.optAddWatermark = New System.Windows.Forms.RadioButton()
		Me.rdoOutlines = New System.Windows.Forms.RadioButton()
		Me.optRotatePage = New System.Windows.Forms.RadioButton()
		Me.optPageInfo = New System.Windows.Forms.RadioButton()
		Me.optExtractImages = New System.Windows.Forms.RadioButton()
		Me.optExtractPages = New System.Windows.Forms.RadioButton()
		Me.optOptimization = New System.Windows.Forms.RadioButton()
		Me.optMerge = New System.Windows.Forms.RadioButton()
		Me.btnAbout = New System.Windows.Forms.Button()
		Me.rdoTextExtract = New System.Windows.Forms.RadioButton()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(256, 280)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 29
		Me.btnCancel.Text = "Cancel"
		'
		'btnNext
		'
		Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnNext.Location = New System.Drawing.Point(168, 280)
		Me.btnNext.Name = "btnNext"
		Me.btnNext.Size = New System.Drawing.Size(75, 23)
		Me.btnNext.TabIndex = 28
		Me.btnNext.Text = "Next"
		'
		'chkRun
		'
		Me.chkRun.Checked = True
		Me.chkRun.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkRun.Location = New System.Drawing.Point(8, 232)
		Me.chkRun.Name = "chkRun"
		Me.chkRun.Size = New System.Drawing.Size(224, 24)
		Me.chkRun.TabIndex = 27
		Me.chkRun.Text = "Run default PDF viewer after operation"
		'
		'optRemovePage
		'
		Me.optRemovePage.Location = New System.Drawing.Point(224, 128)
		Me.optRemovePage.Name = "optRemovePage"
		Me.optRemovePage.Size = New System.Drawing.Size(104, 24)
		Me.optRemovePage.TabIndex = 26
		Me.optRemovePage.Text = "Remove page"
		'
		'optCopyPage
		'
		Me.optCopyPage.Location = New System.Drawing.Point(224, 96)
		Me.optCopyPage.Name = "optCopyPage"
		Me.optCopyPage.Size = New System.Drawing.Size(104, 16)
		Me.optCopyPage.TabIndex = 25
		Me.optCopyPage.Text = "Copy page"
		'
		'optCropPage
		'
		Me.optCropPage.Location = New System.Drawing.Point(224, 64)
		Me.optCropPage.Name = "optCropPage"
		Me.optCropPage.Size = New System.Drawing.Size(104, 24)
		Me.optCropPage.TabIndex = 24
		Me.optCropPage.Text = "Crop page"
		'
		'optPDFVer
		'
		Me.optPDFVer.Location = New System.Drawing.Point(224, 35)
		Me.optPDFVer.Name = "optPDFVer"
		Me.optPDFVer.Size = New System.Drawing.Size(120, 24)
		Me.optPDFVer.TabIndex = 23
		Me.optPDFVer.Text = "Reset PDF version"
		'
		'optAddWatermark
		'
		Me.optAddWatermark.Location = New System.Drawing.Point(224, 8)
		Me.optAddWatermark.Name = "optAddWatermark"
		Me.optAddWatermark.Size = New System.Drawing.Size(104, 24)
		Me.optAddWatermark.TabIndex = 22
		Me.optAddWatermark.Text = "Add watermark"
		'
		'rdoOutlines
		'
		Me.rdoOutlines.Location = New System.Drawing.Point(8, 192)
		Me.rdoOutlines.Name = "rdoOutlines"
		Me.rdoOutlines.Size = New System.Drawing.Size(104, 24)
		Me.rdoOutlines.TabIndex = 21
		Me.rdoOutlines.Text = "Outlines"
		'
		'optRotatePage
		'
		Me.optRotatePage.Location = New System.Drawing.Point(8, 160)
		Me.optRotatePage.Name = "optRotatePage"
		Me.optRotatePage.Size = New System.Drawing.Size(104, 24)
		Me.optRotatePage.TabIndex = 20
		Me.optRotatePage.Text = "Rotate page"
		'
		'optPageInfo
		'
		Me.optPageInfo.Location = New System.Drawing.Point(8, 128)
		Me.optPageInfo.Name = "optPageInfo"
		Me.optPageInfo.Size = New System.Drawing.Size(112, 24)
		Me.optPageInfo.TabIndex = 19
		Me.optPageInfo.Text = "Page information"
		'
		'optExtractImages
		'
		Me.optExtractImages.Location = New System.Drawing.Point(8, 96)
		Me.optExtractImages.Name = "optExtractImages"
		Me.optExtractImages.Size = New System.Drawing.Size(104, 24)
		Me.optExtractImages.TabIndex = 18
		Me.optExtractImages.Text = "Extract images"
		'
		'optExtractPages
		'
		Me.optExtractPages.Location = New System.Drawing.Point(8, 64)
		Me.optExtractPages.Name = "optExtractPages"
		Me.optExtractPages.Size = New System.Drawing.Size(96, 24)
		Me.optExtractPages.TabIndex = 17
		Me.optExtractPages.Text = "Extract pages"
		'
		'optOptimization
		'
		Me.optOptimization.Location = New System.Drawing.Point(8, 35)
		Me.optOptimization.Name = "optOptimization"
		Me.optOptimization.Size = New System.Drawing.Size(88, 24)
		Me.optOptimization.TabIndex = 16
		Me.optOptimization.Text = "Optimization"
		'
		'optMerge
		'
		Me.optMerge.Checked = True
		Me.optMerge.Location = New System.Drawing.Point(8, 8)
		Me.optMerge.Name = "optMerge"
		Me.optMerge.Size = New System.Drawing.Size(80, 16)
		Me.optMerge.TabIndex = 15
		Me.optMerge.TabStop = True
		Me.optMerge.Text = "Merge files"
		'
		'btnAbout
		'
		Me.btnAbout.Location = New System.Drawing.Point(8, 280)
		Me.btnAbout.Name = "btnAbout"
		Me.btnAbout.Size = New System.Drawing.Size(72, 24)
		Me.btnAbout.TabIndex = 30
		Me.btnAbout.Text = "About"
		'
		'rdoTextExtract
		'
		Me.rdoTextExtract.Location = New System.Drawing.Point(224, 160)
		Me.rdoTextExtract.Name = "rdoTextExtract"
		Me.rdoTextExtract.Size = New System.Drawing.Size(104, 16)
		Me.rdoTextExtract.TabIndex = 31
		Me.rdoTextExtract.Text = "Text Extraction"
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(344, 317)
		Me.Controls.Add(Me.rdoTextExtract)
		Me.Controls.Add(Me.btnAbout)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnNext)
		Me.Controls.Add(Me.chkRun)
		Me.Controls.Add(Me.optRemovePage)
		Me.Controls.Add(Me.optCopyPage)
		Me.Controls.Add(Me.optCropPage)
		Me.Controls.Add(Me.optPDFVer)
		Me.Controls.Add(Me.optAddWatermark)
		Me.Controls.Add(Me.rdoOutlines)
		Me.Controls.Add(Me.optRotatePage)
		Me.Controls.Add(Me.optPageInfo)
		Me.Controls.Add(Me.optExtractImages)
		Me.Controls.Add(Me.optExtractPages)
		Me.Controls.Add(Me.optOptimization)
		Me.Controls.Add(Me.optMerge)
		Me.Name = "frmMain"
		Me.Text = "XCPro40 VB.NET  Demo"
		Me.ResumeLayout(False)

	End Sub

End Class
