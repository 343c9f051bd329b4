Partial Class frmMerge
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnOutputPDF As System.Windows.Forms.Button
    Friend WithEvents txtOutputPDF As System.Windows.Forms.TextBox
    Friend WithEvents lblOutputPDF As System.Windows.Forms.Label
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents lstView As System.Windows.Forms.ListView
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPages As System.Windows.Forms.ColumnHeader
    Friend WithEvents openFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFileDlg As System.Windows.Forms.SaveFileDialog
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnOutputPDF = New System.Windows.Forms.Button
        Me.txtOutputPDF = New System.Windows.Forms.TextBox
        Me.lblOutputPDF = New System.Windows.Forms.Label
        Me.btnRemoveAll = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.lstView = New System.Windows.Forms.ListView
        Me.colFileName = New System.Windows.Forms.ColumnHeader
        Me.colPages = New System.Windows.Forms.ColumnHeader
        Me.openFileDlg = New System.Windows.Forms.OpenFileDialog
        Me.saveFileDlg = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(264, 284)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(168, 284)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 29
        Me.btnOK.Text = "OK"
        '
        'btnOutputPDF
        '
        Me.btnOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputPDF.Location = New System.Drawing.Point(317, 231)
        Me.btnOutputPDF.Name = "btnOutputPDF"
        Me.btnOutputPDF.Size = New System.Drawing.Size(24, 18)
        Me.btnOutputPDF.TabIndex = 28
        Me.btnOutputPDF.Text = "..."
        '
        'txtOutputPDF
        '
        Me.txtOutputPDF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputPDF.Location = New System.Drawing.Point(83, 231)
        Me.txtOutputPDF.Name = "txtOutputPDF"
        Me.txtOutputPDF.ReadOnly = True
        Me.txtOutputPDF.Size = New System.Drawing.Size(226, 20)
        Me.txtOutputPDF.TabIndex = 32
        Me.txtOutputPDF.TabStop = False
        Me.txtOutputPDF.Text = ""
        '
        'lblOutputPDF
        '
        Me.lblOutputPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOutputPDF.Location = New System.Drawing.Point(11, 231)
        Me.lblOutputPDF.Name = "lblOutputPDF"
        Me.lblOutputPDF.Size = New System.Drawing.Size(72, 16)
        Me.lblOutputPDF.TabIndex = 31
        Me.lblOutputPDF.Text = "Output PDF:"
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAll.Location = New System.Drawing.Point(187, 183)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.TabIndex = 27
        Me.btnRemoveAll.Text = "RemoveAll"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(107, 183)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.TabIndex = 26
        Me.btnRemove.Text = "Remove"
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.Location = New System.Drawing.Point(11, 183)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.TabIndex = 25
        Me.btnSelect.Text = "Select"
        '
        'lstView
        '
        Me.lstView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colPages})
        Me.lstView.FullRowSelect = True
        Me.lstView.GridLines = True
        Me.lstView.Location = New System.Drawing.Point(11, 12)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(333, 163)
        Me.lstView.TabIndex = 24
        Me.lstView.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "File Name"
        Me.colFileName.Width = 220
        '
        'colPages
        '
        Me.colPages.Text = "Pages"
        Me.colPages.Width = 100
        '
        'saveFileDlg
        '
        Me.saveFileDlg.FileName = "doc1"
        '
        'frmMerge
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(354, 320)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnOutputPDF)
        Me.Controls.Add(Me.txtOutputPDF)
        Me.Controls.Add(Me.lblOutputPDF)
        Me.Controls.Add(Me.btnRemoveAll)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lstView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmMerge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Merge Files"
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

End Class
