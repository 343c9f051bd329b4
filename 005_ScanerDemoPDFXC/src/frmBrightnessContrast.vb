' Dialog that lets the user set the scanner's brightness and contrast through the TwainHelper
' given to it. On load, each track bar takes its range and current value from the helper and is
' disabled if that fails. Set sends both values back and closes the dialog, or shows the error and
' stays open.
Option Strict On
Option Explicit On 
Public Class frmBrightnessContrast

    Public Sub New(ByVal theHelper As TwainHelper)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Clicking Cancel closes the dialog when it is shown with ShowDialog.
        btnCancel.DialogResult = DialogResult.Cancel
        'Add any initialization after the InitializeComponent() call
        m_helper = theHelper
    End Sub

    Private m_helper As TwainHelper
    Private Sub frmBrightnessContrast_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The step size is read but not applied to the track bars.
        Dim value, minval, maxval, cstep As Single
        Try
            m_helper.GetBrightnessInfo(minval, maxval, value, cstep)
            ' Single values are rounded to whole numbers; 2.5 becomes 2. Minimum is set before
            ' Maximum, and both before Value, so a value outside the range throws and disables the
            ' bar.
            trackBrightness.Minimum = Convert.ToInt32(minval)
            trackBrightness.Maximum = Convert.ToInt32(maxval)
            trackBrightness.Value = Convert.ToInt32(value)
        Catch
            trackBrightness.Enabled = False
        End Try
        Try
            m_helper.GetContrastInfo(minval, maxval, value, cstep)
            trackContrast.Minimum = Convert.ToInt32(minval)
            trackContrast.Maximum = Convert.ToInt32(maxval)
            trackContrast.Value = Convert.ToInt32(value)
        Catch
            trackContrast.Enabled = False
        End Try
    End Sub

    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Try
            ' Both bars' values are sent, even from a disabled bar; if brightness fails, contrast
            ' is not set.
            m_helper.SetBrightness(trackBrightness.Value)
            m_helper.SetContrast(trackContrast.Value)
            Me.Close()

        Catch err As Exception
            Common.ErrorBox(Me, err.Message)
        End Try
    End Sub

End Class
