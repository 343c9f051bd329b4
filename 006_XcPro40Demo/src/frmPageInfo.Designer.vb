<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPageInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtBottom As System.Windows.Forms.TextBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents txtTop As System.Windows.Forms.TextBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents txtRight As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents txtLeft As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents txtRotateAngle As System.Windows.Forms.TextBox
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents cmbCoords As System.Windows.Forms.ComboBox
    Friend WithEvents label14 As System.Windows.Forms.Label
    Friend WithEvents txtProducer As System.Windows.Forms.TextBox
    Friend WithEvents label13 As System.Windows.Forms.Label
    Friend WithEvents txtCreator As System.Windows.Forms.TextBox
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents txtKeywords As System.Windows.Forms.TextBox
    Friend WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents udPageNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents btnInputPDF As System.Windows.Forms.Button
    Friend WithEvents txtInputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtBottom = New System.Windows.Forms.TextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.txtTop = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.txtRight = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.txtLeft = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.txtRotateAngle = New System.Windows.Forms.TextBox
        Me.label10 = New System.Windows.Forms.Label
        Me.cmbCoords = New System.Windows.Forms.ComboBox
        Me.label14 = New System.Windows.Forms.Label
        Me.txtProducer = New System.Windows.Forms.TextBox
        Me.label13 = New System.Windows.Forms.Label
        Me.txtCreator = New System.Windows.Forms.TextBox
        Me.label12 = New System.Windows.Forms.Label
        Me.txtKeywords = New System.Windows.Forms.TextBox
        Me.label9 = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.label8 = New System.Windows.Forms.Label
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.label7 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.udPageNum = New System.Windows.Forms.NumericUpDown
        Me.label11 = New System.Windows.Forms.Label
        Me.btnInputPDF = New System.Windows.Forms.Button
        Me.txtInputPDF = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        CType(Me.udPageNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBottom
        '
        Me.txtBottom.Location = New System.Drawing.Point(364, 316)
        Me.txtBottom.Name = "txtBottom"
        Me.txtBottom.Size = New System.Drawing.Size(40, 20)
        Me.txtBottom.TabIndex = 48
        Me.txtBottom.Text = ""
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(316, 316)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(48, 16)
        Me.label5.TabIndex = 70
        Me.label5.Text = "Bottom:"
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(364, 284)
        Me.txtTop.Name = "txtTop"
        Me.txtTop.Size = New System.Drawing.Size(40, 20)
        Me.txtTop.TabIndex = 46
        Me.txtTop.Text = ""
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(332, 284)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(32, 16)
        Me.label4.TabIndex = 69
        Me.label4.Text = "Top:"
        '
        'txtRight
        '
        Me.txtRight.Location = New System.Drawing.Point(260, 316)
        Me.txtRight.Name = "txtRight"
        Me.txtRight.Size = New System.Drawing.Size(40, 20)
        Me.txtRight.TabIndex = 47
        Me.txtRight.Text = ""
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(220, 316)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(40, 16)
        Me.label3.TabIndex = 68
        Me.label3.Text = "Right:"
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(260, 284)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.Size = New System.Drawing.Size(40, 20)
        Me.txtLeft.TabIndex = 45
        Me.txtLeft.Text = ""
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(220, 284)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(32, 16)
        Me.label2.TabIndex = 67
        Me.label2.Text = "Left:"
        '
        'txtRotateAngle
        '
        Me.txtRotateAngle.Location = New System.Drawing.Point(92, 316)
        Me.txtRotateAngle.Name = "txtRotateAngle"
        Me.txtRotateAngle.Size = New System.Drawing.Size(40, 20)
        Me.txtRotateAngle.TabIndex = 44
        Me.txtRotateAngle.Text = ""
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(4, 316)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(80, 16)
        Me.label10.TabIndex = 66
        Me.label10.Text = "Rotate angle:"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCoords
        '
        Me.cmbCoords.Location = New System.Drawing.Point(92, 284)
        Me.cmbCoords.Name = "cmbCoords"
        Me.cmbCoords.Size = New System.Drawing.Size(112, 21)
        Me.cmbCoords.TabIndex = 43
        '
        'label14
        '
        Me.label14.Location = New System.Drawing.Point(12, 284)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(72, 16)
        Me.label14.TabIndex = 65
        Me.label14.Text = "Coordinates:"
        Me.label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProducer
        '
        Me.txtProducer.Location = New System.Drawing.Point(92, 236)
        Me.txtProducer.Name = "txtProducer"
        Me.txtProducer.ReadOnly = True
        Me.txtProducer.Size = New System.Drawing.Size(368, 20)
        Me.txtProducer.TabIndex = 64
        Me.txtProducer.TabStop = False
        Me.txtProducer.Text = ""
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(20, 236)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(64, 16)
        Me.label13.TabIndex = 63
        Me.label13.Text = "Producer:"
        Me.label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCreator
        '
        Me.txtCreator.Location = New System.Drawing.Point(92, 204)
        Me.txtCreator.Name = "txtCreator"
        Me.txtCreator.ReadOnly = True
        Me.txtCreator.Size = New System.Drawing.Size(368, 20)
        Me.txtCreator.TabIndex = 62
        Me.txtCreator.TabStop = False
        Me.txtCreator.Text = ""
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(20, 204)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(64, 16)
        Me.label12.TabIndex = 61
        Me.label12.Text = "Creator:"
        Me.label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKeywords
        '
        Me.txtKeywords.Location = New System.Drawing.Point(92, 172)
        Me.txtKeywords.Name = "txtKeywords"
        Me.txtKeywords.ReadOnly = True
        Me.txtKeywords.Size = New System.Drawing.Size(368, 20)
        Me.txtKeywords.TabIndex = 60
        Me.txtKeywords.TabStop = False
        Me.txtKeywords.Text = ""
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(20, 172)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(64, 16)
        Me.label9.TabIndex = 59
        Me.label9.Text = "Keywords:"
        Me.label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(92, 140)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ReadOnly = True
        Me.txtSubject.Size = New System.Drawing.Size(368, 20)
        Me.txtSubject.TabIndex = 58
        Me.txtSubject.TabStop = False
        Me.txtSubject.Text = ""
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(36, 140)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(48, 16)
        Me.label8.TabIndex = 57
        Me.label8.Text = "Subject:"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(92, 108)
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.ReadOnly = True
        Me.txtAuthor.Size = New System.Drawing.Size(368, 20)
        Me.txtAuthor.TabIndex = 56
        Me.txtAuthor.TabStop = False
        Me.txtAuthor.Text = ""
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(36, 108)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(48, 16)
        Me.label7.TabIndex = 55
        Me.label7.Text = "Author:"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(92, 76)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.ReadOnly = True
        Me.txtTitle.Size = New System.Drawing.Size(368, 20)
        Me.txtTitle.TabIndex = 54
        Me.txtTitle.TabStop = False
        Me.txtTitle.Text = ""
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(52, 76)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(32, 16)
        Me.label6.TabIndex = 53
        Me.label6.Text = "Title:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(216, 380)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 49
        Me.btnCancel.Text = "OK"
        '
        'udPageNum
        '
        Me.udPageNum.Location = New System.Drawing.Point(92, 44)
        Me.udPageNum.Name = "udPageNum"
        Me.udPageNum.Size = New System.Drawing.Size(48, 20)
        Me.udPageNum.TabIndex = 42
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(4, 44)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(80, 16)
        Me.label11.TabIndex = 52
        Me.label11.Text = "Page number:"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnInputPDF
        '
        Me.btnInputPDF.Location = New System.Drawing.Point(468, 12)
        Me.btnInputPDF.Name = "btnInputPDF"
        Me.btnInputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnInputPDF.TabIndex = 41
        Me.btnInputPDF.Text = "..."
        '
        'txtInputPDF
        '
        Me.txtInputPDF.Location = New System.Drawing.Point(92, 12)
        Me.txtInputPDF.Name = "txtInputPDF"
        Me.txtInputPDF.ReadOnly = True
        Me.txtInputPDF.Size = New System.Drawing.Size(368, 20)
        Me.txtInputPDF.TabIndex = 51
        Me.txtInputPDF.TabStop = False
        Me.txtInputPDF.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(20, 12)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(64, 16)
        Me.label1.TabIndex = 50
        Me.label1.Text = "Input PDF:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmPageInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 414)
        Me.Controls.Add(Me.txtBottom)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.txtTop)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.txtRight)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtLeft)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.txtRotateAngle)
        Me.Controls.Add(Me.label10)
        Me.Controls.Add(Me.cmbCoords)
        Me.Controls.Add(Me.label14)
        Me.Controls.Add(Me.txtProducer)
        Me.Controls.Add(Me.label13)
        Me.Controls.Add(Me.txtCreator)
        Me.Controls.Add(Me.label12)
        Me.Controls.Add(Me.txtKeywords)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.txtAuthor)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.udPageNum)
        Me.Controls.Add(Me.label11)
        Me.Controls.Add(Me.btnInputPDF)
        Me.Controls.Add(Me.txtInputPDF)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmPageInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Page information"
        CType(Me.udPageNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
