Partial Class frmPDFVer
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
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNewVer As System.Windows.Forms.ComboBox
    Friend WithEvents lblNewVer As System.Windows.Forms.Label
    Friend WithEvents txtCurVer As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents btnInput As System.Windows.Forms.Button
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnOutput = New System.Windows.Forms.Button
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.cmbNewVer = New System.Windows.Forms.ComboBox
        Me.lblNewVer = New System.Windows.Forms.Label
        Me.txtCurVer = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.btnInput = New System.Windows.Forms.Button
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(192, 148)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(104, 148)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK"
        '
        'btnOutput
        '
        Me.btnOutput.Location = New System.Drawing.Point(336, 108)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(24, 23)
        Me.btnOutput.TabIndex = 13
        Me.btnOutput.Text = "..."
        '
        'txtOutput
        '
        Me.txtOutput.Location = New System.Drawing.Point(96, 108)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.Size = New System.Drawing.Size(232, 20)
        Me.txtOutput.TabIndex = 20
        Me.txtOutput.TabStop = False
        Me.txtOutput.Text = ""
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(8, 108)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(48, 16)
        Me.label3.TabIndex = 19
        Me.label3.Text = "Output:"
        '
        'cmbNewVer
        '
        Me.cmbNewVer.Location = New System.Drawing.Point(96, 76)
        Me.cmbNewVer.Name = "cmbNewVer"
        Me.cmbNewVer.Size = New System.Drawing.Size(88, 21)
        Me.cmbNewVer.TabIndex = 11
        '
        'lblNewVer
        '
        Me.lblNewVer.Location = New System.Drawing.Point(8, 76)
        Me.lblNewVer.Name = "lblNewVer"
        Me.lblNewVer.Size = New System.Drawing.Size(72, 16)
        Me.lblNewVer.TabIndex = 18
        Me.lblNewVer.Text = "New version:"
        '
        'txtCurVer
        '
        Me.txtCurVer.Location = New System.Drawing.Point(96, 44)
        Me.txtCurVer.Name = "txtCurVer"
        Me.txtCurVer.ReadOnly = True
        Me.txtCurVer.Size = New System.Drawing.Size(64, 20)
        Me.txtCurVer.TabIndex = 17
        Me.txtCurVer.TabStop = False
        Me.txtCurVer.Text = ""
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(8, 44)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(88, 16)
        Me.label2.TabIndex = 14
        Me.label2.Text = "Current version:"
        '
        'btnInput
        '
        Me.btnInput.Location = New System.Drawing.Point(336, 12)
        Me.btnInput.Name = "btnInput"
        Me.btnInput.Size = New System.Drawing.Size(24, 23)
        Me.btnInput.TabIndex = 9
        Me.btnInput.Text = "..."
        '
        'txtInput
        '
        Me.txtInput.Location = New System.Drawing.Point(96, 12)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.ReadOnly = True
        Me.txtInput.Size = New System.Drawing.Size(232, 20)
        Me.txtInput.TabIndex = 12
        Me.txtInput.TabStop = False
        Me.txtInput.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 12)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(40, 16)
        Me.label1.TabIndex = 10
        Me.label1.Text = "Input:"
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmPDFVer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 182)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.cmbNewVer)
        Me.Controls.Add(Me.lblNewVer)
        Me.Controls.Add(Me.txtCurVer)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.btnInput)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmPDFVer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reset PDF version"
        Me.ResumeLayout(False)

    End Sub

End Class
