Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms


Public Partial Class frmScanOpt
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Required designer variable.
   ''' </summary>
   Private components As System.ComponentModel.IContainer = Nothing

   ''' <summary>
   ''' Clean up any resources being used.
   ''' </summary>
   ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
   Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (Me.components Is Nothing) Then
            Me.components.Dispose()
         End If
      End If

      MyBase.Dispose(disposing)
   End Sub

   Friend WithEvents btnCancel As System.Windows.Forms.Button
   Friend WithEvents btnOK As System.Windows.Forms.Button
   Friend WithEvents grpMultyScan As System.Windows.Forms.GroupBox
   Friend WithEvents btnSetMulty As System.Windows.Forms.Button
   Friend WithEvents txtImgCount As System.Windows.Forms.TextBox
   Friend WithEvents chkFeeder As System.Windows.Forms.CheckBox
   Friend WithEvents txtHasFeeder As System.Windows.Forms.TextBox
   Friend WithEvents label17 As System.Windows.Forms.Label
   Friend WithEvents label15 As System.Windows.Forms.Label
   Friend WithEvents grpImgLayout As System.Windows.Forms.GroupBox
   Friend WithEvents btnSetImgLayout As System.Windows.Forms.Button
   Friend WithEvents txtBottom As System.Windows.Forms.TextBox
   Friend WithEvents txtRight As System.Windows.Forms.TextBox
   Friend WithEvents txtTop As System.Windows.Forms.TextBox
   Friend WithEvents txtLeft As System.Windows.Forms.TextBox
   Friend WithEvents label14 As System.Windows.Forms.Label
   Friend WithEvents label13 As System.Windows.Forms.Label
   Friend WithEvents label12 As System.Windows.Forms.Label
   Friend WithEvents label11 As System.Windows.Forms.Label
   Friend WithEvents grpPixType As System.Windows.Forms.GroupBox
   Friend WithEvents btnSetBitDepth As System.Windows.Forms.Button
   Friend WithEvents cmbBitDepth As System.Windows.Forms.ComboBox
   Friend WithEvents label10 As System.Windows.Forms.Label
   Friend WithEvents btnSetPixType As System.Windows.Forms.Button
   Friend WithEvents cmbPixType As System.Windows.Forms.ComboBox
   Friend WithEvents label9 As System.Windows.Forms.Label
   Friend WithEvents grpXYRes As System.Windows.Forms.GroupBox
   Friend WithEvents btnSetYRes As System.Windows.Forms.Button
   Friend WithEvents btnSetXRes As System.Windows.Forms.Button
   Friend WithEvents txtYRes As System.Windows.Forms.TextBox
   Friend WithEvents txtXRes As System.Windows.Forms.TextBox
   Friend WithEvents label8 As System.Windows.Forms.Label
   Friend WithEvents label7 As System.Windows.Forms.Label
   Friend WithEvents grpReadonly As System.Windows.Forms.GroupBox
   Friend WithEvents txtYOpticalRes As System.Windows.Forms.TextBox
   Friend WithEvents txtXOpticalRes As System.Windows.Forms.TextBox
   Friend WithEvents txtMaxHeight As System.Windows.Forms.TextBox
   Friend WithEvents txtMaxWidth As System.Windows.Forms.TextBox
   Friend WithEvents label6 As System.Windows.Forms.Label
   Friend WithEvents label5 As System.Windows.Forms.Label
   Friend WithEvents label4 As System.Windows.Forms.Label
   Friend WithEvents label3 As System.Windows.Forms.Label
   Friend WithEvents cmbUnits As System.Windows.Forms.ComboBox
   Friend WithEvents label2 As System.Windows.Forms.Label
   Friend WithEvents label1 As System.Windows.Forms.Label


    ''' <summary>
    ''' Standard method for form class designer support - 
    ''' do not change the contents of this method with the 
    ''' code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.grpMultyScan = New System.Windows.Forms.GroupBox
        Me.btnSetMulty = New System.Windows.Forms.Button
        Me.txtImgCount = New System.Windows.Forms.TextBox
        Me.chkFeeder = New System.Windows.Forms.CheckBox
        Me.txtHasFeeder = New System.Windows.Forms.TextBox
        Me.label17 = New System.Windows.Forms.Label
        Me.label15 = New System.Windows.Forms.Label
        Me.grpImgLayout = New System.Windows.Forms.GroupBox
        Me.btnSetImgLayout = New System.Windows.Forms.Button
        Me.txtBottom = New System.Windows.Forms.TextBox
        Me.txtRight = New System.Windows.Forms.TextBox
        Me.txtTop = New System.Windows.Forms.TextBox
        Me.txtLeft = New System.Windows.Forms.TextBox
        Me.label14 = New System.Windows.Forms.Label
        Me.label13 = New System.Windows.Forms.Label
        Me.label12 = New System.Windows.Forms.Label
        Me.label11 = New System.Windows.Forms.Label
        Me.grpPixType = New System.Windows.Forms.GroupBox
        Me.btnSetBitDepth = New System.Windows.Forms.Button
        Me.cmbBitDepth = New System.Windows.Forms.ComboBox
        Me.label10 = New System.Windows.Forms.Label
        Me.btnSetPixType = New System.Windows.Forms.Button
        Me.cmbPixType = New System.Windows.Forms.ComboBox
        Me.label9 = New System.Windows.Forms.Label
        Me.grpXYRes = New System.Windows.Forms.GroupBox
        Me.btnSetYRes = New System.Windows.Forms.Button
        Me.btnSetXRes = New System.Windows.Forms.Button
        Me.txtYRes = New System.Windows.Forms.TextBox
        Me.txtXRes = New System.Windows.Forms.TextBox
        Me.label8 = New System.Windows.Forms.Label
        Me.label7 = New System.Windows.Forms.Label
        Me.grpReadonly = New System.Windows.Forms.GroupBox
        Me.txtYOpticalRes = New System.Windows.Forms.TextBox
        Me.txtXOpticalRes = New System.Windows.Forms.TextBox
        Me.txtMaxHeight = New System.Windows.Forms.TextBox
        Me.txtMaxWidth = New System.Windows.Forms.TextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.cmbUnits = New System.Windows.Forms.ComboBox
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.grpMultyScan.SuspendLayout()
        Me.grpImgLayout.SuspendLayout()
        Me.grpPixType.SuspendLayout()
        Me.grpXYRes.SuspendLayout()
        Me.grpReadonly.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(516, 287)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = "OK"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(431, 287)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 18
        Me.btnOK.Text = "Reload all"
        '
        'grpMultyScan
        '
        Me.grpMultyScan.Controls.Add(Me.btnSetMulty)
        Me.grpMultyScan.Controls.Add(Me.txtImgCount)
        Me.grpMultyScan.Controls.Add(Me.chkFeeder)
        Me.grpMultyScan.Controls.Add(Me.txtHasFeeder)
        Me.grpMultyScan.Controls.Add(Me.label17)
        Me.grpMultyScan.Controls.Add(Me.label15)
        Me.grpMultyScan.Location = New System.Drawing.Point(431, 143)
        Me.grpMultyScan.Name = "grpMultyScan"
        Me.grpMultyScan.Size = New System.Drawing.Size(160, 128)
        Me.grpMultyScan.TabIndex = 17
        Me.grpMultyScan.TabStop = False
        Me.grpMultyScan.Text = "Multy page scan"
        '
        'btnSetMulty
        '
        Me.btnSetMulty.Location = New System.Drawing.Point(72, 100)
        Me.btnSetMulty.Name = "btnSetMulty"
        Me.btnSetMulty.Size = New System.Drawing.Size(64, 21)
        Me.btnSetMulty.TabIndex = 10
        Me.btnSetMulty.Text = "Apply all"
        '
        'txtImgCount
        '
        Me.txtImgCount.Location = New System.Drawing.Point(88, 72)
        Me.txtImgCount.Name = "txtImgCount"
        Me.txtImgCount.Size = New System.Drawing.Size(48, 20)
        Me.txtImgCount.TabIndex = 5
        Me.txtImgCount.Text = ""
        '
        'chkFeeder
        '
        Me.chkFeeder.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.chkFeeder.Location = New System.Drawing.Point(8, 48)
        Me.chkFeeder.Name = "chkFeeder"
        Me.chkFeeder.Size = New System.Drawing.Size(96, 16)
        Me.chkFeeder.TabIndex = 4
        Me.chkFeeder.Text = "Select feeder?"
        Me.chkFeeder.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'txtHasFeeder
        '
        Me.txtHasFeeder.Location = New System.Drawing.Point(88, 24)
        Me.txtHasFeeder.Name = "txtHasFeeder"
        Me.txtHasFeeder.Size = New System.Drawing.Size(48, 20)
        Me.txtHasFeeder.TabIndex = 3
        Me.txtHasFeeder.Text = ""
        '
        'label17
        '
        Me.label17.Location = New System.Drawing.Point(8, 72)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(80, 16)
        Me.label17.TabIndex = 2
        Me.label17.Text = "Images count:"
        '
        'label15
        '
        Me.label15.Location = New System.Drawing.Point(8, 24)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(72, 16)
        Me.label15.TabIndex = 0
        Me.label15.Text = "Has feeder?"
        '
        'grpImgLayout
        '
        Me.grpImgLayout.Controls.Add(Me.btnSetImgLayout)
        Me.grpImgLayout.Controls.Add(Me.txtBottom)
        Me.grpImgLayout.Controls.Add(Me.txtRight)
        Me.grpImgLayout.Controls.Add(Me.txtTop)
        Me.grpImgLayout.Controls.Add(Me.txtLeft)
        Me.grpImgLayout.Controls.Add(Me.label14)
        Me.grpImgLayout.Controls.Add(Me.label13)
        Me.grpImgLayout.Controls.Add(Me.label12)
        Me.grpImgLayout.Controls.Add(Me.label11)
        Me.grpImgLayout.Location = New System.Drawing.Point(199, 143)
        Me.grpImgLayout.Name = "grpImgLayout"
        Me.grpImgLayout.Size = New System.Drawing.Size(224, 128)
        Me.grpImgLayout.TabIndex = 16
        Me.grpImgLayout.TabStop = False
        Me.grpImgLayout.Text = "Image layout"
        '
        'btnSetImgLayout
        '
        Me.btnSetImgLayout.Location = New System.Drawing.Point(144, 88)
        Me.btnSetImgLayout.Name = "btnSetImgLayout"
        Me.btnSetImgLayout.Size = New System.Drawing.Size(64, 24)
        Me.btnSetImgLayout.TabIndex = 9
        Me.btnSetImgLayout.Text = "Apply all"
        '
        'txtBottom
        '
        Me.txtBottom.Location = New System.Drawing.Point(160, 56)
        Me.txtBottom.Name = "txtBottom"
        Me.txtBottom.Size = New System.Drawing.Size(48, 20)
        Me.txtBottom.TabIndex = 7
        Me.txtBottom.Text = ""
        '
        'txtRight
        '
        Me.txtRight.Location = New System.Drawing.Point(48, 56)
        Me.txtRight.Name = "txtRight"
        Me.txtRight.Size = New System.Drawing.Size(48, 20)
        Me.txtRight.TabIndex = 6
        Me.txtRight.Text = ""
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(160, 24)
        Me.txtTop.Name = "txtTop"
        Me.txtTop.Size = New System.Drawing.Size(48, 20)
        Me.txtTop.TabIndex = 5
        Me.txtTop.Text = ""
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(48, 24)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.Size = New System.Drawing.Size(48, 20)
        Me.txtLeft.TabIndex = 4
        Me.txtLeft.Text = ""
        '
        'label14
        '
        Me.label14.Location = New System.Drawing.Point(104, 56)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(48, 16)
        Me.label14.TabIndex = 3
        Me.label14.Text = "Bottom:"
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(8, 56)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(48, 16)
        Me.label13.TabIndex = 2
        Me.label13.Text = "Right:"
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(112, 24)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(48, 16)
        Me.label12.TabIndex = 1
        Me.label12.Text = "Top:"
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(8, 24)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(48, 16)
        Me.label11.TabIndex = 0
        Me.label11.Text = "Left:"
        '
        'grpPixType
        '
        Me.grpPixType.Controls.Add(Me.btnSetBitDepth)
        Me.grpPixType.Controls.Add(Me.cmbBitDepth)
        Me.grpPixType.Controls.Add(Me.label10)
        Me.grpPixType.Controls.Add(Me.btnSetPixType)
        Me.grpPixType.Controls.Add(Me.cmbPixType)
        Me.grpPixType.Controls.Add(Me.label9)
        Me.grpPixType.Location = New System.Drawing.Point(359, 39)
        Me.grpPixType.Name = "grpPixType"
        Me.grpPixType.Size = New System.Drawing.Size(232, 88)
        Me.grpPixType.TabIndex = 15
        Me.grpPixType.TabStop = False
        Me.grpPixType.Text = "Pixels type"
        '
        'btnSetBitDepth
        '
        Me.btnSetBitDepth.Location = New System.Drawing.Point(160, 48)
        Me.btnSetBitDepth.Name = "btnSetBitDepth"
        Me.btnSetBitDepth.Size = New System.Drawing.Size(64, 21)
        Me.btnSetBitDepth.TabIndex = 8
        Me.btnSetBitDepth.Text = "Set this"
        '
        'cmbBitDepth
        '
        Me.cmbBitDepth.Location = New System.Drawing.Point(72, 48)
        Me.cmbBitDepth.Name = "cmbBitDepth"
        Me.cmbBitDepth.Size = New System.Drawing.Size(88, 21)
        Me.cmbBitDepth.TabIndex = 7
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(8, 48)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(64, 16)
        Me.label10.TabIndex = 6
        Me.label10.Text = "Bits depth:"
        '
        'btnSetPixType
        '
        Me.btnSetPixType.Location = New System.Drawing.Point(160, 24)
        Me.btnSetPixType.Name = "btnSetPixType"
        Me.btnSetPixType.Size = New System.Drawing.Size(64, 21)
        Me.btnSetPixType.TabIndex = 5
        Me.btnSetPixType.Text = "Set this"
        '
        'cmbPixType
        '
        Me.cmbPixType.Location = New System.Drawing.Point(72, 24)
        Me.cmbPixType.Name = "cmbPixType"
        Me.cmbPixType.Size = New System.Drawing.Size(88, 21)
        Me.cmbPixType.TabIndex = 1
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(8, 24)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(64, 16)
        Me.label9.TabIndex = 0
        Me.label9.Text = "Pixel type:"
        '
        'grpXYRes
        '
        Me.grpXYRes.Controls.Add(Me.btnSetYRes)
        Me.grpXYRes.Controls.Add(Me.btnSetXRes)
        Me.grpXYRes.Controls.Add(Me.txtYRes)
        Me.grpXYRes.Controls.Add(Me.txtXRes)
        Me.grpXYRes.Controls.Add(Me.label8)
        Me.grpXYRes.Controls.Add(Me.label7)
        Me.grpXYRes.Location = New System.Drawing.Point(135, 39)
        Me.grpXYRes.Name = "grpXYRes"
        Me.grpXYRes.Size = New System.Drawing.Size(216, 88)
        Me.grpXYRes.TabIndex = 14
        Me.grpXYRes.TabStop = False
        Me.grpXYRes.Text = "X and Y resolution"
        '
        'btnSetYRes
        '
        Me.btnSetYRes.Location = New System.Drawing.Point(136, 48)
        Me.btnSetYRes.Name = "btnSetYRes"
        Me.btnSetYRes.Size = New System.Drawing.Size(64, 21)
        Me.btnSetYRes.TabIndex = 5
        Me.btnSetYRes.Text = "Set this"
        '
        'btnSetXRes
        '
        Me.btnSetXRes.Location = New System.Drawing.Point(136, 24)
        Me.btnSetXRes.Name = "btnSetXRes"
        Me.btnSetXRes.Size = New System.Drawing.Size(64, 21)
        Me.btnSetXRes.TabIndex = 4
        Me.btnSetXRes.Text = "Set this"
        '
        'txtYRes
        '
        Me.txtYRes.Location = New System.Drawing.Point(88, 48)
        Me.txtYRes.Name = "txtYRes"
        Me.txtYRes.Size = New System.Drawing.Size(40, 20)
        Me.txtYRes.TabIndex = 3
        Me.txtYRes.Text = ""
        '
        'txtXRes
        '
        Me.txtXRes.Location = New System.Drawing.Point(88, 24)
        Me.txtXRes.Name = "txtXRes"
        Me.txtXRes.Size = New System.Drawing.Size(40, 20)
        Me.txtXRes.TabIndex = 2
        Me.txtXRes.Text = ""
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(8, 48)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(80, 16)
        Me.label8.TabIndex = 1
        Me.label8.Text = "Y Resolution:"
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(8, 24)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(72, 16)
        Me.label7.TabIndex = 0
        Me.label7.Text = "X Resolution:"
        '
        'grpReadonly
        '
        Me.grpReadonly.Controls.Add(Me.txtYOpticalRes)
        Me.grpReadonly.Controls.Add(Me.txtXOpticalRes)
        Me.grpReadonly.Controls.Add(Me.txtMaxHeight)
        Me.grpReadonly.Controls.Add(Me.txtMaxWidth)
        Me.grpReadonly.Controls.Add(Me.label6)
        Me.grpReadonly.Controls.Add(Me.label5)
        Me.grpReadonly.Controls.Add(Me.label4)
        Me.grpReadonly.Controls.Add(Me.label3)
        Me.grpReadonly.Location = New System.Drawing.Point(7, 143)
        Me.grpReadonly.Name = "grpReadonly"
        Me.grpReadonly.Size = New System.Drawing.Size(184, 128)
        Me.grpReadonly.TabIndex = 13
        Me.grpReadonly.TabStop = False
        Me.grpReadonly.Text = "Read only properties"
        '
        'txtYOpticalRes
        '
        Me.txtYOpticalRes.Location = New System.Drawing.Point(120, 96)
        Me.txtYOpticalRes.Name = "txtYOpticalRes"
        Me.txtYOpticalRes.Size = New System.Drawing.Size(48, 20)
        Me.txtYOpticalRes.TabIndex = 7
        Me.txtYOpticalRes.Text = ""
        '
        'txtXOpticalRes
        '
        Me.txtXOpticalRes.Location = New System.Drawing.Point(120, 72)
        Me.txtXOpticalRes.Name = "txtXOpticalRes"
        Me.txtXOpticalRes.Size = New System.Drawing.Size(48, 20)
        Me.txtXOpticalRes.TabIndex = 6
        Me.txtXOpticalRes.Text = ""
        '
        'txtMaxHeight
        '
        Me.txtMaxHeight.Location = New System.Drawing.Point(120, 48)
        Me.txtMaxHeight.Name = "txtMaxHeight"
        Me.txtMaxHeight.Size = New System.Drawing.Size(48, 20)
        Me.txtMaxHeight.TabIndex = 5
        Me.txtMaxHeight.Text = ""
        '
        'txtMaxWidth
        '
        Me.txtMaxWidth.Location = New System.Drawing.Point(120, 24)
        Me.txtMaxWidth.Name = "txtMaxWidth"
        Me.txtMaxWidth.Size = New System.Drawing.Size(48, 20)
        Me.txtMaxWidth.TabIndex = 4
        Me.txtMaxWidth.Text = ""
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(8, 96)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(112, 16)
        Me.label6.TabIndex = 3
        Me.label6.Text = "Y Optical Resolution:"
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(8, 72)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(112, 16)
        Me.label5.TabIndex = 2
        Me.label5.Text = "X Optical Resolution:"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(8, 48)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(96, 16)
        Me.label4.TabIndex = 1
        Me.label4.Text = "Maximum height:"
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 24)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(88, 16)
        Me.label3.TabIndex = 0
        Me.label3.Text = "Maximum width:"
        '
        'cmbUnits
        '
        Me.cmbUnits.Location = New System.Drawing.Point(7, 63)
        Me.cmbUnits.Name = "cmbUnits"
        Me.cmbUnits.Size = New System.Drawing.Size(121, 21)
        Me.cmbUnits.TabIndex = 12
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(7, 39)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(104, 16)
        Me.label2.TabIndex = 11
        Me.label2.Text = "Measurement units:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(7, 15)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(304, 16)
        Me.label1.TabIndex = 10
        Me.label1.Text = "Obtaine information about scaner settings, and (or) set new settings"
        '
        'frmScanOpt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(598, 324)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpMultyScan)
        Me.Controls.Add(Me.grpImgLayout)
        Me.Controls.Add(Me.grpPixType)
        Me.Controls.Add(Me.grpXYRes)
        Me.Controls.Add(Me.grpReadonly)
        Me.Controls.Add(Me.cmbUnits)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmScanOpt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Get/Set options for scanning"
        Me.grpMultyScan.ResumeLayout(False)
        Me.grpImgLayout.ResumeLayout(False)
        Me.grpPixType.ResumeLayout(False)
        Me.grpXYRes.ResumeLayout(False)
        Me.grpReadonly.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
