Partial Class frmWatermark
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents chkTransparency As System.Windows.Forms.CheckBox
    Friend WithEvents grpWaterImageSet As System.Windows.Forms.GroupBox
    Friend WithEvents chkKeepAspect As System.Windows.Forms.CheckBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents udPageNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents txtPagesCount As System.Windows.Forms.TextBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents btnImageFile As System.Windows.Forms.Button
    Friend WithEvents txtImageFile As System.Windows.Forms.TextBox
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnOutputPDF As System.Windows.Forms.Button
    Friend WithEvents txtOutputPDF As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputPDF As System.Windows.Forms.Label
    Friend WithEvents grpOrder As System.Windows.Forms.GroupBox
    Friend WithEvents rdoBackground As System.Windows.Forms.RadioButton
    Friend WithEvents rdoForeground As System.Windows.Forms.RadioButton
    Friend WithEvents grpPlace As System.Windows.Forms.GroupBox
    Friend WithEvents rdoOdd As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEven As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAll As System.Windows.Forms.RadioButton
    Friend WithEvents grpWaterTextSet As System.Windows.Forms.GroupBox
    Friend WithEvents lstTextMode As System.Windows.Forms.ListBox
    Friend WithEvents lstFont As System.Windows.Forms.ListBox
    Friend WithEvents grpTextColor As System.Windows.Forms.GroupBox
    Friend WithEvents btnTextColor As System.Windows.Forms.Button
    Friend WithEvents lblTextColor As System.Windows.Forms.Label
    Friend WithEvents txtLineWidth As System.Windows.Forms.TextBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents txtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents txtTextMode As System.Windows.Forms.TextBox
    Friend WithEvents txtFont As System.Windows.Forms.TextBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents txtWaterText As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents grpWaterAngle As System.Windows.Forms.GroupBox
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents udAngle As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpWaterType As System.Windows.Forms.GroupBox
    Friend WithEvents rdoImage As System.Windows.Forms.RadioButton
    Friend WithEvents rdoText As System.Windows.Forms.RadioButton
    Friend WithEvents btnInputPDF As System.Windows.Forms.Button
    Friend WithEvents txtInputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents colorDlg As System.Windows.Forms.ColorDialog
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.chkTransparency = New System.Windows.Forms.CheckBox()
        Me.grpWaterImageSet = New System.Windows.Forms.GroupBox()
        Me.chkKeepAspect = New System.Windows.Forms.CheckBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.udPageNum = New System.Windows.Forms.NumericUpDown()
        Me.label9 = New System.Windows.Forms.Label()
        Me.txtPagesCount = New System.Windows.Forms.TextBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.btnImageFile = New System.Windows.Forms.Button()
        Me.txtImageFile = New System.Windows.Forms.TextBox()
        Me.label7 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnOutputPDF = New System.Windows.Forms.Button()
        Me.txtOutputPDF = New System.Windows.Forms.TextBox()
        Me.lblOutputPDF = New System.Windows.Forms.Label()
        Me.grpOrder = New System.Windows.Forms.GroupBox()
        Me.rdoBackground = New System.Windows.Forms.RadioButton()
        Me.rdoForeground = New System.Windows.Forms.RadioButton()
        Me.grpPlace = New System.Windows.Forms.GroupBox()
        Me.rdoOdd = New System.Windows.Forms.RadioButton()
        Me.rdoEven = New System.Windows.Forms.RadioButton()
        Me.rdoAll = New System.Windows.Forms.RadioButton()
        Me.grpWaterTextSet = New System.Windows.Forms.GroupBox()
        Me.lstTextMode = New System.Windows.Forms.ListBox()
        Me.lstFont = New System.Windows.Forms.ListBox()
        Me.grpTextColor = New System.Windows.Forms.GroupBox()
        Me.btnTextColor = New System.Windows.Forms.Button()
        Me.lblTextColor = New System.Windows.Forms.Label()
        Me.txtLineWidth = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.txtTextMode = New System.Windows.Forms.TextBox()
        Me.txtFont = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtWaterText = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.grpWaterAngle = New System.Windows.Forms.GroupBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.udAngle = New System.Windows.Forms.NumericUpDown()
        Me.grpWaterType = New System.Windows.Forms.GroupBox()
        Me.rdoImage = New System.Windows.Forms.RadioButton()
        Me.rdoText = New System.Windows.Forms.RadioButton()
        Me.btnInputPDF = New System.Windows.Forms.Button()
        Me.txtInputPDF = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.colorDlg = New System.Windows.Forms.ColorDialog()
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.grpWaterImageSet.SuspendLayout()
        CType(Me.udPageNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrder.SuspendLayout()
        Me.grpPlace.SuspendLayout()
        Me.grpWaterTextSet.SuspendLayout()
        Me.grpTextColor.SuspendLayout()
        Me.grpWaterAngle.SuspendLayout()
        CType(Me.udAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWaterType.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkTransparency
        '
        Me.chkTransparency.Location = New System.Drawing.Point(8, 459)
        Me.chkTransparency.Name = "chkTransparency"
        Me.chkTransparency.Size = New System.Drawing.Size(152, 16)
        Me.chkTransparency.TabIndex = 36
        Me.chkTransparency.Text = "Set transparency to 50%"
        '
        'grpWaterImageSet
        '
        Me.grpWaterImageSet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpWaterImageSet.Controls.Add(Me.chkKeepAspect)
        Me.grpWaterImageSet.Controls.Add(Me.txtHeight)
        Me.grpWaterImageSet.Controls.Add(Me.label11)
        Me.grpWaterImageSet.Controls.Add(Me.txtWidth)
        Me.grpWaterImageSet.Controls.Add(Me.label10)
        Me.grpWaterImageSet.Controls.Add(Me.udPageNum)
        Me.grpWaterImageSet.Controls.Add(Me.label9)
        Me.grpWaterImageSet.Controls.Add(Me.txtPagesCount)
        Me.grpWaterImageSet.Controls.Add(Me.label8)
        Me.grpWaterImageSet.Controls.Add(Me.btnImageFile)
        Me.grpWaterImageSet.Controls.Add(Me.txtImageFile)
        Me.grpWaterImageSet.Controls.Add(Me.label7)
        Me.grpWaterImageSet.Location = New System.Drawing.Point(8, 102)
        Me.grpWaterImageSet.Name = "grpWaterImageSet"
        Me.grpWaterImageSet.Size = New System.Drawing.Size(506, 264)
        Me.grpWaterImageSet.TabIndex = 29
        Me.grpWaterImageSet.TabStop = False
        Me.grpWaterImageSet.Text = "Image watermark settings:"
        '
        'chkKeepAspect
        '
        Me.chkKeepAspect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkKeepAspect.Location = New System.Drawing.Point(209, 208)
        Me.chkKeepAspect.Name = "chkKeepAspect"
        Me.chkKeepAspect.Size = New System.Drawing.Size(112, 24)
        Me.chkKeepAspect.TabIndex = 9
        Me.chkKeepAspect.Text = "Keep aspect ratio"
        '
        'txtHeight
        '
        Me.txtHeight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtHeight.Location = New System.Drawing.Point(337, 152)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(40, 20)
        Me.txtHeight.TabIndex = 8
        Me.txtHeight.Text = "300"
        '
        'label11
        '
        Me.label11.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label11.Location = New System.Drawing.Point(289, 152)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(40, 16)
        Me.label11.TabIndex = 10
        Me.label11.Text = "Height:"
        '
        'txtWidth
        '
        Me.txtWidth.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtWidth.Location = New System.Drawing.Point(185, 152)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(40, 20)
        Me.txtWidth.TabIndex = 7
        Me.txtWidth.Text = "400"
        '
        'label10
        '
        Me.label10.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label10.Location = New System.Drawing.Point(137, 152)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(40, 16)
        Me.label10.TabIndex = 8
        Me.label10.Text = "Width:"
        '
        'udPageNum
        '
        Me.udPageNum.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.udPageNum.Location = New System.Drawing.Point(337, 88)
        Me.udPageNum.Name = "udPageNum"
        Me.udPageNum.Size = New System.Drawing.Size(48, 20)
        Me.udPageNum.TabIndex = 6
        '
        'label9
        '
        Me.label9.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label9.Location = New System.Drawing.Point(257, 88)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(80, 16)
        Me.label9.TabIndex = 6
        Me.label9.Text = "Page number:"
        '
        'txtPagesCount
        '
        Me.txtPagesCount.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtPagesCount.Location = New System.Drawing.Point(185, 88)
        Me.txtPagesCount.Name = "txtPagesCount"
        Me.txtPagesCount.ReadOnly = True
        Me.txtPagesCount.Size = New System.Drawing.Size(40, 20)
        Me.txtPagesCount.TabIndex = 5
        Me.txtPagesCount.TabStop = False
        Me.txtPagesCount.Text = ""
        '
        'label8
        '
        Me.label8.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label8.Location = New System.Drawing.Point(113, 88)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(72, 16)
        Me.label8.TabIndex = 4
        Me.label8.Text = "Pages count:"
        '
        'btnImageFile
        '
        Me.btnImageFile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnImageFile.Location = New System.Drawing.Point(466, 32)
        Me.btnImageFile.Name = "btnImageFile"
        Me.btnImageFile.Size = New System.Drawing.Size(24, 16)
        Me.btnImageFile.TabIndex = 5
        Me.btnImageFile.Text = "..."
        '
        'txtImageFile
        '
        Me.txtImageFile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtImageFile.Location = New System.Drawing.Point(72, 32)
        Me.txtImageFile.Name = "txtImageFile"
        Me.txtImageFile.Size = New System.Drawing.Size(386, 20)
        Me.txtImageFile.TabIndex = 4
        Me.txtImageFile.Text = ""
        '
        'label7
        '
        Me.label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label7.Location = New System.Drawing.Point(8, 32)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(56, 16)
        Me.label7.TabIndex = 0
        Me.label7.Text = "Image file:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(281, 526)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Location = New System.Drawing.Point(185, 526)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 38
        Me.btnOK.Text = "OK"
        '
        'btnOutputPDF
        '
        Me.btnOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputPDF.Location = New System.Drawing.Point(490, 486)
        Me.btnOutputPDF.Name = "btnOutputPDF"
        Me.btnOutputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnOutputPDF.TabIndex = 37
        Me.btnOutputPDF.Text = "..."
        '
        'txtOutputPDF
        '
        Me.txtOutputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputPDF.Location = New System.Drawing.Point(72, 486)
        Me.txtOutputPDF.Name = "txtOutputPDF"
        Me.txtOutputPDF.ReadOnly = True
        Me.txtOutputPDF.Size = New System.Drawing.Size(410, 20)
        Me.txtOutputPDF.TabIndex = 35
        Me.txtOutputPDF.TabStop = False
        Me.txtOutputPDF.Text = ""
        '
        'lblOutputPDF
        '
        Me.lblOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOutputPDF.Location = New System.Drawing.Point(8, 486)
        Me.lblOutputPDF.Name = "lblOutputPDF"
        Me.lblOutputPDF.Size = New System.Drawing.Size(72, 16)
        Me.lblOutputPDF.TabIndex = 34
        Me.lblOutputPDF.Text = "Output PDF:"
        '
        'grpOrder
        '
        Me.grpOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpOrder.Controls.Add(Me.rdoBackground)
        Me.grpOrder.Controls.Add(Me.rdoForeground)
        Me.grpOrder.Location = New System.Drawing.Point(306, 374)
        Me.grpOrder.Name = "grpOrder"
        Me.grpOrder.Size = New System.Drawing.Size(208, 72)
        Me.grpOrder.TabIndex = 32
        Me.grpOrder.TabStop = False
        Me.grpOrder.Text = "Watermark order:"
        '
        'rdoBackground
        '
        Me.rdoBackground.Location = New System.Drawing.Point(112, 32)
        Me.rdoBackground.Name = "rdoBackground"
        Me.rdoBackground.Size = New System.Drawing.Size(88, 24)
        Me.rdoBackground.TabIndex = 20
        Me.rdoBackground.TabStop = True
        Me.rdoBackground.Text = "Background"
        '
        'rdoForeground
        '
        Me.rdoForeground.Location = New System.Drawing.Point(8, 32)
        Me.rdoForeground.Name = "rdoForeground"
        Me.rdoForeground.Size = New System.Drawing.Size(88, 24)
        Me.rdoForeground.TabIndex = 19
        Me.rdoForeground.TabStop = True
        Me.rdoForeground.Text = "Foreground"
        '
        'grpPlace
        '
        Me.grpPlace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPlace.Controls.Add(Me.rdoOdd)
        Me.grpPlace.Controls.Add(Me.rdoEven)
        Me.grpPlace.Controls.Add(Me.rdoAll)
        Me.grpPlace.Location = New System.Drawing.Point(8, 374)
        Me.grpPlace.Name = "grpPlace"
        Me.grpPlace.Size = New System.Drawing.Size(290, 72)
        Me.grpPlace.TabIndex = 30
        Me.grpPlace.TabStop = False
        Me.grpPlace.Text = "Place on page:"
        '
        'rdoOdd
        '
        Me.rdoOdd.Location = New System.Drawing.Point(216, 32)
        Me.rdoOdd.Name = "rdoOdd"
        Me.rdoOdd.Size = New System.Drawing.Size(56, 24)
        Me.rdoOdd.TabIndex = 18
        Me.rdoOdd.TabStop = True
        Me.rdoOdd.Text = "Odd"
        '
        'rdoEven
        '
        Me.rdoEven.Location = New System.Drawing.Point(112, 32)
        Me.rdoEven.Name = "rdoEven"
        Me.rdoEven.Size = New System.Drawing.Size(64, 24)
        Me.rdoEven.TabIndex = 17
        Me.rdoEven.TabStop = True
        Me.rdoEven.Text = "Even"
        '
        'rdoAll
        '
        Me.rdoAll.Location = New System.Drawing.Point(24, 32)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(48, 24)
        Me.rdoAll.TabIndex = 16
        Me.rdoAll.TabStop = True
        Me.rdoAll.Text = "All"
        '
        'grpWaterTextSet
        '
        Me.grpWaterTextSet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpWaterTextSet.Controls.Add(Me.lstTextMode)
        Me.grpWaterTextSet.Controls.Add(Me.lstFont)
        Me.grpWaterTextSet.Controls.Add(Me.grpTextColor)
        Me.grpWaterTextSet.Controls.Add(Me.txtLineWidth)
        Me.grpWaterTextSet.Controls.Add(Me.label6)
        Me.grpWaterTextSet.Controls.Add(Me.txtFontSize)
        Me.grpWaterTextSet.Controls.Add(Me.txtTextMode)
        Me.grpWaterTextSet.Controls.Add(Me.txtFont)
        Me.grpWaterTextSet.Controls.Add(Me.label5)
        Me.grpWaterTextSet.Controls.Add(Me.label4)
        Me.grpWaterTextSet.Controls.Add(Me.label3)
        Me.grpWaterTextSet.Controls.Add(Me.txtWaterText)
        Me.grpWaterTextSet.Controls.Add(Me.label2)
        Me.grpWaterTextSet.Location = New System.Drawing.Point(8, 102)
        Me.grpWaterTextSet.Name = "grpWaterTextSet"
        Me.grpWaterTextSet.Size = New System.Drawing.Size(506, 264)
        Me.grpWaterTextSet.TabIndex = 28
        Me.grpWaterTextSet.TabStop = False
        Me.grpWaterTextSet.Text = "Text Watermark settings:"
        '
        'lstTextMode
        '
        Me.lstTextMode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstTextMode.Location = New System.Drawing.Point(184, 112)
        Me.lstTextMode.Name = "lstTextMode"
        Me.lstTextMode.Size = New System.Drawing.Size(168, 121)
        Me.lstTextMode.TabIndex = 6
        '
        'lstFont
        '
        Me.lstFont.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstFont.Location = New System.Drawing.Point(8, 112)
        Me.lstFont.Name = "lstFont"
        Me.lstFont.Size = New System.Drawing.Size(168, 121)
        Me.lstFont.TabIndex = 5
        '
        'grpTextColor
        '
        Me.grpTextColor.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.grpTextColor.Controls.Add(Me.btnTextColor)
        Me.grpTextColor.Controls.Add(Me.lblTextColor)
        Me.grpTextColor.Location = New System.Drawing.Point(368, 168)
        Me.grpTextColor.Name = "grpTextColor"
        Me.grpTextColor.Size = New System.Drawing.Size(112, 64)
        Me.grpTextColor.TabIndex = 10
        Me.grpTextColor.TabStop = False
        Me.grpTextColor.Text = "Text color:"
        '
        'btnTextColor
        '
        Me.btnTextColor.Location = New System.Drawing.Point(72, 24)
        Me.btnTextColor.Name = "btnTextColor"
        Me.btnTextColor.Size = New System.Drawing.Size(24, 16)
        Me.btnTextColor.TabIndex = 9
        Me.btnTextColor.Text = "..."
        '
        'lblTextColor
        '
        Me.lblTextColor.BackColor = System.Drawing.Color.Black
        Me.lblTextColor.Location = New System.Drawing.Point(12, 21)
        Me.lblTextColor.Name = "lblTextColor"
        Me.lblTextColor.Size = New System.Drawing.Size(48, 24)
        Me.lblTextColor.TabIndex = 0
        '
        'txtLineWidth
        '
        Me.txtLineWidth.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLineWidth.Location = New System.Drawing.Point(368, 136)
        Me.txtLineWidth.Name = "txtLineWidth"
        Me.txtLineWidth.Size = New System.Drawing.Size(112, 20)
        Me.txtLineWidth.TabIndex = 8
        Me.txtLineWidth.Text = ""
        '
        'label6
        '
        Me.label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label6.Location = New System.Drawing.Point(368, 112)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(96, 16)
        Me.label6.TabIndex = 8
        Me.label6.Text = "Line width (picas):"
        '
        'txtFontSize
        '
        Me.txtFontSize.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFontSize.Location = New System.Drawing.Point(368, 80)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(112, 20)
        Me.txtFontSize.TabIndex = 7
        Me.txtFontSize.Text = ""
        '
        'txtTextMode
        '
        Me.txtTextMode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtTextMode.Location = New System.Drawing.Point(184, 80)
        Me.txtTextMode.Name = "txtTextMode"
        Me.txtTextMode.Size = New System.Drawing.Size(168, 20)
        Me.txtTextMode.TabIndex = 12
        Me.txtTextMode.TabStop = False
        Me.txtTextMode.Text = ""
        '
        'txtFont
        '
        Me.txtFont.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFont.Location = New System.Drawing.Point(8, 80)
        Me.txtFont.Name = "txtFont"
        Me.txtFont.Size = New System.Drawing.Size(168, 20)
        Me.txtFont.TabIndex = 11
        Me.txtFont.TabStop = False
        Me.txtFont.Text = ""
        '
        'label5
        '
        Me.label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label5.Location = New System.Drawing.Point(368, 56)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(100, 16)
        Me.label5.TabIndex = 4
        Me.label5.Text = "Font size (pts):"
        '
        'label4
        '
        Me.label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label4.Location = New System.Drawing.Point(184, 56)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(72, 16)
        Me.label4.TabIndex = 3
        Me.label4.Text = "Text mode:"
        '
        'label3
        '
        Me.label3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label3.Location = New System.Drawing.Point(8, 56)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(56, 16)
        Me.label3.TabIndex = 2
        Me.label3.Text = "Font:"
        '
        'txtWaterText
        '
        Me.txtWaterText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtWaterText.Location = New System.Drawing.Point(88, 24)
        Me.txtWaterText.Name = "txtWaterText"
        Me.txtWaterText.Size = New System.Drawing.Size(392, 20)
        Me.txtWaterText.TabIndex = 4
        Me.txtWaterText.Text = ""
        '
        'label2
        '
        Me.label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.label2.Location = New System.Drawing.Point(8, 24)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(96, 24)
        Me.label2.TabIndex = 0
        Me.label2.Text = "Watermark text:"
        '
        'grpWaterAngle
        '
        Me.grpWaterAngle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpWaterAngle.Controls.Add(Me.label12)
        Me.grpWaterAngle.Controls.Add(Me.udAngle)
        Me.grpWaterAngle.Location = New System.Drawing.Point(210, 38)
        Me.grpWaterAngle.Name = "grpWaterAngle"
        Me.grpWaterAngle.Size = New System.Drawing.Size(302, 56)
        Me.grpWaterAngle.TabIndex = 27
        Me.grpWaterAngle.TabStop = False
        Me.grpWaterAngle.Text = "Watermark angle:"
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(72, 24)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(88, 16)
        Me.label12.TabIndex = 2
        Me.label12.Text = "(0 - 360 degree)"
        '
        'udAngle
        '
        Me.udAngle.Location = New System.Drawing.Point(8, 24)
        Me.udAngle.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.udAngle.Name = "udAngle"
        Me.udAngle.Size = New System.Drawing.Size(56, 20)
        Me.udAngle.TabIndex = 3
        '
        'grpWaterType
        '
        Me.grpWaterType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpWaterType.Controls.Add(Me.rdoImage)
        Me.grpWaterType.Controls.Add(Me.rdoText)
        Me.grpWaterType.Location = New System.Drawing.Point(8, 38)
        Me.grpWaterType.Name = "grpWaterType"
        Me.grpWaterType.Size = New System.Drawing.Size(178, 56)
        Me.grpWaterType.TabIndex = 26
        Me.grpWaterType.TabStop = False
        Me.grpWaterType.Text = "Watermark type:"
        '
        'rdoImage
        '
        Me.rdoImage.Location = New System.Drawing.Point(96, 24)
        Me.rdoImage.Name = "rdoImage"
        Me.rdoImage.Size = New System.Drawing.Size(64, 16)
        Me.rdoImage.TabIndex = 2
        Me.rdoImage.TabStop = True
        Me.rdoImage.Text = "Image"
        '
        'rdoText
        '
        Me.rdoText.Location = New System.Drawing.Point(8, 24)
        Me.rdoText.Name = "rdoText"
        Me.rdoText.Size = New System.Drawing.Size(72, 16)
        Me.rdoText.TabIndex = 1
        Me.rdoText.TabStop = True
        Me.rdoText.Text = "Text"
        '
        'btnInputPDF
        '
        Me.btnInputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInputPDF.Location = New System.Drawing.Point(490, 6)
        Me.btnInputPDF.Name = "btnInputPDF"
        Me.btnInputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnInputPDF.TabIndex = 25
        Me.btnInputPDF.Text = "..."
        '
        'txtInputPDF
        '
        Me.txtInputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInputPDF.Location = New System.Drawing.Point(72, 6)
        Me.txtInputPDF.Name = "txtInputPDF"
        Me.txtInputPDF.ReadOnly = True
        Me.txtInputPDF.Size = New System.Drawing.Size(410, 20)
        Me.txtInputPDF.TabIndex = 33
        Me.txtInputPDF.TabStop = False
        Me.txtInputPDF.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 6)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(64, 16)
        Me.label1.TabIndex = 31
        Me.label1.Text = "Input PDF:"
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmWatermark
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(522, 557)
        Me.Controls.Add(Me.chkTransparency)
        Me.Controls.Add(Me.grpWaterImageSet)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOutputPDF)
        Me.Controls.Add(Me.txtOutputPDF)
        Me.Controls.Add(Me.lblOutputPDF)
        Me.Controls.Add(Me.grpOrder)
        Me.Controls.Add(Me.grpPlace)
        Me.Controls.Add(Me.grpWaterTextSet)
        Me.Controls.Add(Me.grpWaterAngle)
        Me.Controls.Add(Me.grpWaterType)
        Me.Controls.Add(Me.btnInputPDF)
        Me.Controls.Add(Me.txtInputPDF)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(530, 584)
        Me.Name = "frmWatermark"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add watermarks wizard"
        Me.grpWaterImageSet.ResumeLayout(False)
        CType(Me.udPageNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrder.ResumeLayout(False)
        Me.grpPlace.ResumeLayout(False)
        Me.grpWaterTextSet.ResumeLayout(False)
        Me.grpTextColor.ResumeLayout(False)
        Me.grpWaterAngle.ResumeLayout(False)
        CType(Me.udAngle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWaterType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
