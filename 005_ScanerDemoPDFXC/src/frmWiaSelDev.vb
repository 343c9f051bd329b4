' Lets the user choose a WIA device from a drop-down list and shows the chosen device's details.
' On load it asks the helper for the device count and fills m_pInfo. ShowData and the Select
' button both index m_pInfo by the combo box's selected index, so the list items must keep the
' array's order. Select passes the chosen device ID to the helper and closes the form.
Imports System
Imports System.Windows.Forms

Public Class frmWiaSelDev

    Private m_helper As WiaHelper
    Private m_pInfo() As WIA_Def.WIA_Device_Information

    Public Sub New(ByVal theHelper As WiaHelper)
        m_helper = theHelper
        InitializeComponent()
    End Sub

    Private Sub btnSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSel.Click
        m_helper.SelectDeviceByID(m_pInfo(cmbDevID.SelectedIndex).DeviceID)
        Close()
    End Sub

    Private Sub frmWiaSelDev_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' Setting Cancel's DialogResult makes that button close the form with a Cancel result
            ' when it is shown modally.
            btnCancel.DialogResult = DialogResult.Cancel

            Dim numDevices As Integer
            m_helper.GetDevicesNumber(numDevices)
            ' With zero devices the form closes before m_pInfo is filled or the list is populated.
            If numDevices = 0 Then
                InfoBox(Me, "There is no device to select.")
                Close()
                Exit Sub
            End If

            m_helper.GetAllDevices(numDevices, m_pInfo)
            For i As Integer = 0 To numDevices - 1
                ' Appending an empty string turns a Nothing description into "" before it is added
                ' to the list.
                cmbDevID.Items.Add(m_pInfo(i).DeviceDecsription & "")
            Next

            cmbDevID.Text = cmbDevID.Items.Item(0).ToString()
            ' Fills the detail fields for the first device so they are not empty when the form
            ' opens.
            ShowData(0)
        Catch ex As Exception
            ErrorBox(Me, ex.Message)
        End Try

    End Sub

    Private Sub ShowData(ByVal index As Integer)
        Try
            txtVendorDesc.Text = m_pInfo(index).VendorDecsription
            txtDevDesc.Text = m_pInfo(index).DeviceDecsription
            txtDevType.Text = m_pInfo(index).DeviceType.ToString()
            txtDevName.Text = m_pInfo(index).DeviceName
            txtDevID.Text = m_pInfo(index).DeviceID
            txtDriverVer.Text = m_pInfo(index).DriverVersion
            txtWiaVer.Text = m_pInfo(index).WIAVersion
        Catch ex As Exception
            ErrorBox(Me, ex.Message)
        End Try

    End Sub

    Private Sub cmbDevID_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDevID.SelectedIndexChanged
        ShowData(cmbDevID.SelectedIndex)
    End Sub
End Class
