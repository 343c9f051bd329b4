''' <summary>
''' Shows the progress of a transfer, 0 to 100. The transfer blocks the message loop, so SetVal
''' repaints at once.
''' </summary>
Public Class frmProgress
    Inherits System.Windows.Forms.Form

    Friend WithEvents prgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPercent As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Sub SetVal(ByVal percents As Single)
        ' CInt rounds and the clamp keeps the bar within 0 to 100. For example, 99.6 gives 100 and
        ' -2 gives 0.
        prgBar.Value = Math.Max(0, Math.Min(100, CInt(percents)))
        lblPercent.Text = prgBar.Value.ToString() & " %"
        Me.Refresh()
    End Sub

    Private Sub InitializeComponent()
        Me.prgBar = New System.Windows.Forms.ProgressBar()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.prgBar.Location = New System.Drawing.Point(12, 12)
        Me.prgBar.Size = New System.Drawing.Size(260, 20)
        Me.lblPercent.Location = New System.Drawing.Point(12, 40)
        Me.lblPercent.Size = New System.Drawing.Size(260, 16)
        Me.ClientSize = New System.Drawing.Size(284, 64)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.prgBar, Me.lblPercent})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scanning..."
        Me.ResumeLayout(False)
    End Sub

End Class
