Partial Class frmBrightnessContrast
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
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents trackContrast As System.Windows.Forms.TrackBar
    Friend WithEvents trackBrightness As System.Windows.Forms.TrackBar
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSet = New System.Windows.Forms.Button
        Me.trackContrast = New System.Windows.Forms.TrackBar
        Me.trackBrightness = New System.Windows.Forms.TrackBar
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        CType(Me.trackContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(151, 123)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "OK"
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(63, 123)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.TabIndex = 10
        Me.btnSet.Text = "Set"
        '
        'trackContrast
        '
        Me.trackContrast.Location = New System.Drawing.Point(71, 59)
        Me.trackContrast.Name = "trackContrast"
        Me.trackContrast.Size = New System.Drawing.Size(192, 45)
        Me.trackContrast.TabIndex = 9
        Me.trackContrast.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'trackBrightness
        '
        Me.trackBrightness.Location = New System.Drawing.Point(71, 27)
        Me.trackBrightness.Name = "trackBrightness"
        Me.trackBrightness.Size = New System.Drawing.Size(192, 45)
        Me.trackBrightness.TabIndex = 8
        Me.trackBrightness.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(7, 67)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(56, 16)
        Me.label2.TabIndex = 7
        Me.label2.Text = "Contrast:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(7, 35)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(64, 16)
        Me.label1.TabIndex = 6
        Me.label1.Text = "Brightness:"
        '
        'frmBrightnessContrast
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(270, 172)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.trackContrast)
        Me.Controls.Add(Me.trackBrightness)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmBrightnessContrast"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Correct Brightness/Contrast"
        CType(Me.trackContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBrightness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
