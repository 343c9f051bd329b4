Imports System.ComponentModel

Partial Class frmRemove
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.udPage = New System.Windows.Forms.NumericUpDown
        Me.label3 = New System.Windows.Forms.Label
        Me.txtPages = New System.Windows.Forms.TextBox
        Me.label2 = New System.Windows.Forms.Label
        Me.btnOutputPDF = New System.Windows.Forms.Button
        Me.txtOutputPDF = New System.Windows.Forms.TextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.btnInputPDF = New System.Windows.Forms.Button
        Me.txtInputPDF = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog
        CType(Me.udPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(227, 146)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 61
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(131, 146)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 60
        Me.btnOK.Text = "OK"
        '
        'udPage
        '
        Me.udPage.Location = New System.Drawing.Point(227, 42)
        Me.udPage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udPage.Name = "udPage"
        Me.udPage.Size = New System.Drawing.Size(56, 20)
        Me.udPage.TabIndex = 58
        Me.udPage.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(139, 42)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(88, 16)
        Me.label3.TabIndex = 68
        Me.label3.Text = "Page to remove:"
        '
        'txtPages
        '
        Me.txtPages.Location = New System.Drawing.Point(75, 42)
        Me.txtPages.Name = "txtPages"
        Me.txtPages.ReadOnly = True
        Me.txtPages.Size = New System.Drawing.Size(56, 20)
        Me.txtPages.TabIndex = 67
        Me.txtPages.TabStop = False
        Me.txtPages.Text = ""
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(27, 42)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(40, 16)
        Me.label2.TabIndex = 66
        Me.label2.Text = "Pages:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOutputPDF
        '
        Me.btnOutputPDF.Location = New System.Drawing.Point(395, 90)
        Me.btnOutputPDF.Name = "btnOutputPDF"
        Me.btnOutputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnOutputPDF.TabIndex = 59
        Me.btnOutputPDF.Text = "..."
        '
        'txtOutputPDF
        '
        Me.txtOutputPDF.Location = New System.Drawing.Point(75, 90)
        Me.txtOutputPDF.Name = "txtOutputPDF"
        Me.txtOutputPDF.ReadOnly = True
        Me.txtOutputPDF.Size = New System.Drawing.Size(312, 20)
        Me.txtOutputPDF.TabIndex = 65
        Me.txtOutputPDF.TabStop = False
        Me.txtOutputPDF.Text = ""
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(3, 90)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(72, 16)
        Me.label6.TabIndex = 64
        Me.label6.Text = "Output PDF:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnInputPDF
        '
        Me.btnInputPDF.Location = New System.Drawing.Point(395, 10)
        Me.btnInputPDF.Name = "btnInputPDF"
        Me.btnInputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnInputPDF.TabIndex = 57
        Me.btnInputPDF.Text = "..."
        '
        'txtInputPDF
        '
        Me.txtInputPDF.Location = New System.Drawing.Point(75, 10)
        Me.txtInputPDF.Name = "txtInputPDF"
        Me.txtInputPDF.ReadOnly = True
        Me.txtInputPDF.Size = New System.Drawing.Size(312, 20)
        Me.txtInputPDF.TabIndex = 63
        Me.txtInputPDF.TabStop = False
        Me.txtInputPDF.Text = ""
        '
        'label1
        '
        Me.label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.label1.Location = New System.Drawing.Point(3, 10)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(64, 16)
        Me.label1.TabIndex = 62
        Me.label1.Text = "Input PDF:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmRemove
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(422, 180)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.udPage)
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
        Me.Name = "frmRemove"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remove page options"
        CType(Me.udPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents udPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents txtPages As System.Windows.Forms.TextBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents btnOutputPDF As System.Windows.Forms.Button
    Friend WithEvents txtOutputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents btnInputPDF As System.Windows.Forms.Button
    Friend WithEvents txtInputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog

End Class
