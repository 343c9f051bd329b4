Partial Class frmExtractPages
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents txtSelectedPage As System.Windows.Forms.TextBox
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents txtSize As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents txtPages As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents btnOutputPDF As System.Windows.Forms.Button
    Friend WithEvents txtOutputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents btnInputPDF As System.Windows.Forms.Button
    Friend WithEvents txtInputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.label5 = New System.Windows.Forms.Label
        Me.txtSelectedPage = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.txtSize = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.txtPages = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.btnOutputPDF = New System.Windows.Forms.Button
        Me.txtOutputPDF = New System.Windows.Forms.TextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.btnInputPDF = New System.Windows.Forms.Button
        Me.txtInputPDF = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.Location = New System.Drawing.Point(255, 223)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Location = New System.Drawing.Point(159, 223)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 37
        Me.btnOK.Text = "OK"
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(95, 135)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(368, 48)
        Me.label5.TabIndex = 48
        Me.label5.Text = "Pages to select are numbered beginning with 1. Pages are separated by commas. A " & _
            "range of page numbers is indicated y a hyphen, e.g. ""3-6"". Example: ""1,2,5-7,10," & _
            "11"" "
        '
        'txtSelectedPage
        '
        Me.txtSelectedPage.Location = New System.Drawing.Point(95, 103)
        Me.txtSelectedPage.Name = "txtSelectedPage"
        Me.txtSelectedPage.Size = New System.Drawing.Size(392, 20)
        Me.txtSelectedPage.TabIndex = 35
        Me.txtSelectedPage.Text = ""
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(7, 103)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(88, 16)
        Me.label4.TabIndex = 47
        Me.label4.Text = "Selected pages:"
        '
        'txtSize
        '
        Me.txtSize.Location = New System.Drawing.Point(73, 63)
        Me.txtSize.Name = "txtSize"
        Me.txtSize.ReadOnly = True
        Me.txtSize.Size = New System.Drawing.Size(80, 20)
        Me.txtSize.TabIndex = 46
        Me.txtSize.TabStop = False
        Me.txtSize.Text = ""
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(31, 63)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(40, 16)
        Me.label3.TabIndex = 45
        Me.label3.Text = "Size:"
        '
        'txtPages
        '
        Me.txtPages.Location = New System.Drawing.Point(73, 39)
        Me.txtPages.Name = "txtPages"
        Me.txtPages.ReadOnly = True
        Me.txtPages.Size = New System.Drawing.Size(80, 20)
        Me.txtPages.TabIndex = 44
        Me.txtPages.TabStop = False
        Me.txtPages.Text = ""
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(23, 39)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(48, 16)
        Me.label2.TabIndex = 43
        Me.label2.Text = "Pages:"
        '
        'btnOutputPDF
        '
        Me.btnOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputPDF.Location = New System.Drawing.Point(461, 191)
        Me.btnOutputPDF.Name = "btnOutputPDF"
        Me.btnOutputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnOutputPDF.TabIndex = 36
        Me.btnOutputPDF.Text = "..."
        '
        'txtOutputPDF
        '
        Me.txtOutputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputPDF.Location = New System.Drawing.Point(73, 191)
        Me.txtOutputPDF.Name = "txtOutputPDF"
        Me.txtOutputPDF.ReadOnly = True
        Me.txtOutputPDF.Size = New System.Drawing.Size(380, 20)
        Me.txtOutputPDF.TabIndex = 42
        Me.txtOutputPDF.TabStop = False
        Me.txtOutputPDF.Text = ""
        '
        'label6
        '
        Me.label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.label6.Location = New System.Drawing.Point(9, 191)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(72, 16)
        Me.label6.TabIndex = 41
        Me.label6.Text = "Output PDF:"
        '
        'btnInputPDF
        '
        Me.btnInputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInputPDF.Location = New System.Drawing.Point(461, 11)
        Me.btnInputPDF.Name = "btnInputPDF"
        Me.btnInputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnInputPDF.TabIndex = 34
        Me.btnInputPDF.Text = "..."
        '
        'txtInputPDF
        '
        Me.txtInputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInputPDF.Location = New System.Drawing.Point(73, 11)
        Me.txtInputPDF.Name = "txtInputPDF"
        Me.txtInputPDF.ReadOnly = True
        Me.txtInputPDF.Size = New System.Drawing.Size(380, 20)
        Me.txtInputPDF.TabIndex = 40
        Me.txtInputPDF.TabStop = False
        Me.txtInputPDF.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(9, 11)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(64, 16)
        Me.label1.TabIndex = 39
        Me.label1.Text = "Input PDF:"
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmExtractPages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(494, 259)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.txtSelectedPage)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.txtSize)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtPages)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.btnOutputPDF)
        Me.Controls.Add(Me.txtOutputPDF)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.btnInputPDF)
        Me.Controls.Add(Me.txtInputPDF)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmExtractPages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Extract pages wizard"
        Me.ResumeLayout(False)

    End Sub

End Class
