Partial Class frmOutlines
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
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents treeView As System.Windows.Forms.TreeView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnOutputPDF As System.Windows.Forms.Button
    Friend WithEvents txtOutputPDF As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputPDF As System.Windows.Forms.Label
    Friend WithEvents btnInputPDF As System.Windows.Forms.Button
    Friend WithEvents txtInputPDF As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnNew = New System.Windows.Forms.Button
        Me.treeView = New System.Windows.Forms.TreeView
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnOutputPDF = New System.Windows.Forms.Button
        Me.txtOutputPDF = New System.Windows.Forms.TextBox
        Me.lblOutputPDF = New System.Windows.Forms.Label
        Me.btnInputPDF = New System.Windows.Forms.Button
        Me.txtInputPDF = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.SuspendLayout()
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(222, 386)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.TabIndex = 36
        Me.btnEdit.Text = "Edit"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(118, 386)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(88, 24)
        Me.btnDelete.TabIndex = 35
        Me.btnDelete.Text = "Delete"
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Location = New System.Drawing.Point(14, 386)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(88, 24)
        Me.btnNew.TabIndex = 34
        Me.btnNew.Text = "New"
        '
        'treeView
        '
        Me.treeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeView.ImageIndex = -1
        Me.treeView.Location = New System.Drawing.Point(13, 42)
        Me.treeView.Name = "treeView"
        Me.treeView.SelectedImageIndex = -1
        Me.treeView.Size = New System.Drawing.Size(585, 331)
        Me.treeView.TabIndex = 33
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(323, 469)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 32
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.Location = New System.Drawing.Point(227, 469)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "OK"
        '
        'btnOutputPDF
        '
        Me.btnOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputPDF.Location = New System.Drawing.Point(602, 429)
        Me.btnOutputPDF.Name = "btnOutputPDF"
        Me.btnOutputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnOutputPDF.TabIndex = 28
        Me.btnOutputPDF.Text = "..."
        '
        'txtOutputPDF
        '
        Me.txtOutputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputPDF.Location = New System.Drawing.Point(70, 426)
        Me.txtOutputPDF.Name = "txtOutputPDF"
        Me.txtOutputPDF.ReadOnly = True
        Me.txtOutputPDF.Size = New System.Drawing.Size(529, 20)
        Me.txtOutputPDF.TabIndex = 31
        Me.txtOutputPDF.TabStop = False
        Me.txtOutputPDF.Text = ""
        '
        'lblOutputPDF
        '
        Me.lblOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOutputPDF.Location = New System.Drawing.Point(6, 429)
        Me.lblOutputPDF.Name = "lblOutputPDF"
        Me.lblOutputPDF.Size = New System.Drawing.Size(72, 16)
        Me.lblOutputPDF.TabIndex = 29
        Me.lblOutputPDF.Text = "Output PDF:"
        '
        'btnInputPDF
        '
        Me.btnInputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInputPDF.Location = New System.Drawing.Point(602, 11)
        Me.btnInputPDF.Name = "btnInputPDF"
        Me.btnInputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnInputPDF.TabIndex = 27
        Me.btnInputPDF.Text = "..."
        '
        'txtInputPDF
        '
        Me.txtInputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInputPDF.Location = New System.Drawing.Point(70, 10)
        Me.txtInputPDF.Name = "txtInputPDF"
        Me.txtInputPDF.ReadOnly = True
        Me.txtInputPDF.Size = New System.Drawing.Size(529, 20)
        Me.txtInputPDF.TabIndex = 26
        Me.txtInputPDF.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(6, 10)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(64, 16)
        Me.label1.TabIndex = 25
        Me.label1.Text = "Input PDF:"
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmOutlines
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 502)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.treeView)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOutputPDF)
        Me.Controls.Add(Me.txtOutputPDF)
        Me.Controls.Add(Me.lblOutputPDF)
        Me.Controls.Add(Me.btnInputPDF)
        Me.Controls.Add(Me.txtInputPDF)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "frmOutlines"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Bookmarks"
        Me.ResumeLayout(False)

    End Sub

End Class
