''' <summary>
''' Lists the TWAIN sources by name and selects the chosen one, as frmWiaSelDev does for WIA
''' devices.
''' </summary>
Public Class frmTwainSelSrc
    Inherits System.Windows.Forms.Form

    Private m_helper As TwainHelper

    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents cmbSource As System.Windows.Forms.ComboBox
    Friend WithEvents btnSel As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    Public Sub New(ByVal theHelper As TwainHelper)
        m_helper = theHelper
        InitializeComponent()
    End Sub

    Private Sub frmTwainSelSrc_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' If listing fails, the error box is shown and the dialog stays open with an empty
            ' list.
            cmbSource.Items.AddRange(m_helper.GetSourceNames())
            If cmbSource.Items.Count = 0 Then
                InfoBox(Me, "There is no source to select.")
                Close()
                Exit Sub
            End If
            ' Preselecting the first name makes cmbSource.Text non-empty. The list is
            ' DropDownList, so Text is always one of the listed names.
            cmbSource.SelectedIndex = 0
        Catch ex As Exception
            ErrorBox(Me, ex.Message)
        End Try
    End Sub

    Private Sub btnSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSel.Click
        Try
            ' On success the dialog closes. If selection fails, the error is shown and the dialog
            ' stays open for another choice.
            m_helper.SelectSourceByName(cmbSource.Text)
            Close()
        Catch ex As Exception
            ErrorBox(Me, ex.Message)
        End Try
    End Sub

    Private Sub InitializeComponent()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.cmbSource = New System.Windows.Forms.ComboBox()
        Me.btnSel = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblSource.Location = New System.Drawing.Point(12, 15)
        Me.lblSource.Size = New System.Drawing.Size(50, 16)
        Me.lblSource.Text = "Source:"
        Me.cmbSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSource.Location = New System.Drawing.Point(68, 12)
        Me.cmbSource.Size = New System.Drawing.Size(220, 21)
        Me.btnSel.Location = New System.Drawing.Point(132, 44)
        Me.btnSel.Text = "Select"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(213, 44)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnSel
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(300, 78)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSource, Me.cmbSource, Me.btnSel, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select TWAIN source"
        Me.ResumeLayout(False)
    End Sub

End Class
