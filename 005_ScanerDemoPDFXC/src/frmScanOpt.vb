' Shows a scanner-options dialog that reads capabilities and current settings through a
' TwainHelper and writes single settings back one button at a time. The constructor only stores
' the helper, so Initialize must be called before the form is shown; Initialize and the OK button
' both run LoadAllInformation, which refills every control from the helper. Three flag-to-name
' tables drive the combo boxes: loaders keep only the entries whose flag is in the reported
' capability mask, and setters map the chosen text back to its flag. Each query sits in its own
' Try block, so one failing capability leaves its controls unchanged while the others still load.
Imports System.Windows.Forms


Public Partial Class frmScanOpt

   ''' <summary>
   ''' Each entry pairs one bit flag with its display name. A capability mask of 5 (1 Or 4)
   ''' therefore lists only Inches and Picas.
   ''' </summary>
   Private m_UnitsData As UnitsInfo() = New UnitsInfo() _
      {New UnitsInfo(1, "Inches"), _
      New UnitsInfo(2, "Centimeters"), _
      New UnitsInfo(4, "Picas"), _
      New UnitsInfo(8, "Points"), _
      New UnitsInfo(16, "Twips"), _
      New UnitsInfo(32, "Pixels")}

   Private m_PixelTypeData As UnitsInfo() = New UnitsInfo() _
      {New UnitsInfo(1, "Black & White"), _
      New UnitsInfo(2, "Gray"), _
      New UnitsInfo(4, "RGB"), _
      New UnitsInfo(8, "Palette")}

   ''' <summary>
   ''' The bit values are flags, not depths: above 16 they drift from the label, so choosing "24
   ''' bpp" sends 32 and "32 bpp" sends 64.
   ''' </summary>
   Private m_BppData As UnitsInfo() = New UnitsInfo() _
      {New UnitsInfo(1, "1 bpp"), _
      New UnitsInfo(2, "2 bpp"), _
      New UnitsInfo(4, "4 bpp"), _
      New UnitsInfo(8, "8 bpp"), _
      New UnitsInfo(16, "16 bpp"), _
      New UnitsInfo(32, "24 bpp"), _
      New UnitsInfo(64, "32 bpp")}

   ''' <summary>
   ''' Set by the constructor; every load and set method reads or writes scanner settings only
   ''' through this helper.
   ''' </summary>
   Private m_helper As TwainHelper
   ''' <summary>
   ''' Shown in an optical-resolution box when its query throws.
   ''' </summary>
   Private Const NotDefined As String = "N/D"

   Public Sub New(ByVal theHelper As TwainHelper)
      m_helper = theHelper
      InitializeComponent()
      
   End Sub

   ''' <summary>
   ''' The constructor loads nothing, so the combo boxes and text boxes stay empty until this runs.
   ''' </summary>
   Public Sub Initialize()
      btnCancel.DialogResult = DialogResult.Cancel
      LoadAllInformation()
   End Sub

   ''' <summary>
   ''' A failing loader swallows its own exception, so the later loaders in this sequence still run.
   ''' </summary>
   Private Sub LoadAllInformation()
      LoadUnits()
      LoadReadOnly()
      LoadXYResolution()
      LoadImageLayout()
      LoadPixelType()
      LoadBpp()
      LoadMPInfo()

   End Sub

   Private Sub LoadUnits()
      Dim lCurrent As Integer
      Dim lDefault As Integer
      Dim theCaps As Integer
      Try
         ' theCaps receives a bit mask of supported units and lCurrent receives the flag of the
         ' active unit.
         m_helper.GetUnits(theCaps, lCurrent, lDefault)
         ' Stays -1 when the current unit is not among the listed ones, which leaves the combo
         ' with no selection. With caps 3 and current 2, Inches and Centimeters are listed and the
         ' index becomes 1.
         Dim lCurrentIndex As Integer = -1
         cmbUnits.Items.Clear()
         For Each theUnit As UnitsInfo In m_UnitsData
            ' Keeps the entry only if all its bits are present in the mask.
            If (theCaps And theUnit.bits) = theUnit.bits Then
               cmbUnits.Items.Add(theUnit.name)
               If (lCurrent = theUnit.bits) Then
                  lCurrentIndex = cmbUnits.Items.Count - 1
               End If
            End If
         Next

         If (lCurrentIndex >= cmbUnits.Items.Count) Then
            lCurrentIndex = 0
         End If

         If (lCurrentIndex > -1) Then
            cmbUnits.SelectedIndex = lCurrentIndex
         End If
      Catch ex As Exception
      End Try
   End Sub
   
   Private Sub LoadReadOnly()
      Dim rData As Single

      ' When the width or height query fails, the box keeps its previous text.
      Try
         m_helper.GetMaxWidth(rData)
         txtMaxWidth.Text = rData.ToString
      Catch ex As Exception

      End Try

      Try
         m_helper.GetMaxHeight(rData)
         txtMaxHeight.Text = rData.ToString
      Catch ex As Exception

      End Try

      Try
         ' Unlike width and height, a failed optical-resolution query shows NotDefined and
         ' disables the box.
         m_helper.GetXOpticalRes(rData)
         txtXOpticalRes.Text = rData.ToString
      Catch ex As Exception
         txtXOpticalRes.Text = NotDefined
         txtXOpticalRes.Enabled = False
      End Try

      Try
         m_helper.GetYOpticalRes(rData)
         txtYOpticalRes.Text = rData.ToString
      Catch ex As Exception
         txtYOpticalRes.Text = NotDefined
         txtYOpticalRes.Enabled = False
      End Try
   End Sub
   
   Private Sub LoadXYResolution()
      Dim MinVal, MaxVal, CurrentVal, DefaultVal As Single
      Try
         ' Only the current value is displayed; the other three outputs are filled but not shown.
         m_helper.GetXResolutionInfo(DefaultVal, CurrentVal, MinVal, MaxVal)
         txtXRes.Text = CurrentVal.ToString
      Catch ex As Exception
         
      End Try
      Try
         m_helper.GetYResolutionInfo(DefaultVal, CurrentVal, MinVal, MaxVal)
         txtYRes.Text = CurrentVal.ToString
      Catch ex As Exception

      End Try
   End Sub
   
   Private Sub LoadImageLayout()
      Try
         ' The helper fills the frame's four edges, which are shown unconverted in the layout
         ' boxes.
         Dim rect As Twain_Def.twFrame = New Twain_Def.twFrame
         m_helper.GetImLayout(rect)
         txtLeft.Text = rect.Left.ToString
         txtTop.Text = rect.Top.ToString
         txtRight.Text = rect.Right.ToString
         txtBottom.Text = rect.Bottom.ToString
      Catch ex As Exception

      End Try
   End Sub

   Private Sub LoadPixelType()
      Dim lCurrent, lDefault, lCaps As Integer

      Try
         m_helper.GetPixelTypeInfo(lCaps, lCurrent, lDefault)
         Dim lCurrentIndex As Integer = -1
         cmbPixType.Items.Clear()

         For Each theUnit As UnitsInfo In m_PixelTypeData
            If (lCaps And theUnit.bits) = theUnit.bits Then
               cmbPixType.Items.Add(theUnit.name)
               If (lCurrent = theUnit.bits) Then
                  lCurrentIndex = cmbPixType.Items.Count - 1
               End If

            End If
         Next
         If (lCurrentIndex >= cmbPixType.Items.Count) Then
            lCurrentIndex = 0
         End If
         If (lCurrentIndex > -1) Then
            cmbPixType.SelectedIndex = lCurrentIndex
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub LoadBpp()
      Dim lCurrent, lDefault, lCaps As Integer
      Try
         m_helper.GetBitsDepth(lCaps, lCurrent, lDefault)
         Dim lCurrentIndex As Integer = -1
         cmbBitDepth.Items.Clear()
         For Each theUnit As UnitsInfo In m_BppData
            If (lCaps And theUnit.bits) = theUnit.bits Then
               cmbBitDepth.Items.Add(theUnit.name)
               If (lCurrent = theUnit.bits) Then
                  lCurrentIndex = cmbBitDepth.Items.Count - 1
               End If
            End If
         Next
         
         If (lCurrentIndex >= cmbBitDepth.Items.Count) Then
            lCurrentIndex = 0
         End If
         If lCurrentIndex > -1 Then
            cmbBitDepth.SelectedIndex = lCurrentIndex
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub LoadMPInfo()
      Dim hasFeeder As Boolean
      Try
         ' These defaults are set before the feeder query, so they still apply if HasFeeder
         ' throws.
         chkFeeder.Checked = True
         txtImgCount.Text = "1"
         m_helper.HasFeeder(hasFeeder)
         If Not hasFeeder Then
            ' Without a feeder, the whole multi-scan group is disabled; nothing in this method
            ' re-enables it.
            grpMultyScan.Enabled = False
         End If
      Catch ex As Exception

      End Try

   End Sub

   Private Sub btnSetXRes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetXRes.Click
      Try
         ' Text that Convert.ToSingle cannot parse throws before SetXResolution is called, so
         ' nothing reaches the scanner and the message appears in an error box.
         m_helper.SetXResolution(Convert.ToSingle(txtXRes.Text))
      Catch ex As Exception
         Common.ErrorBox(Me, ex.Message)
      End Try
      
   End Sub

   Private Sub btnSetYRes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetYRes.Click
      Try
         m_helper.SetYResolution(Convert.ToSingle(txtYRes.Text))
      Catch ex As Exception
         Common.ErrorBox(Me, ex.Message)
      End Try
      
   End Sub

   Private Sub btnSetPixType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetPixType.Click
      Try
         Dim userVal As String = cmbPixType.Text
         Dim capValue As Integer = -1
         ' Reverse lookup by display name. If the text matches no entry, capValue stays -1 and is
         ' passed on unchanged.
         For i As Integer = 0 To m_PixelTypeData.Length - 1
            If userVal = m_PixelTypeData(i).name Then
               capValue = m_PixelTypeData(i).bits
            End If
         Next
         m_helper.SetPixelType(capValue)
      Catch ex As Exception
         Common.ErrorBox(Me, ex.Message)
      End Try
   End Sub

   Private Sub btnSetBitDepth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetBitDepth.Click
      Try
         Dim userVal As String = cmbBitDepth.Text
         Dim capValue As Integer = -1
         ' The lookup returns the table flag, not the number in the label. For example, "24 bpp"
         ' yields 32.
         For i As Integer = 0 To m_BppData.Length - 1
            If userVal = m_BppData(i).name Then
               capValue = m_BppData(i).bits
            End If
         Next
         m_helper.SetBitsDepth(capValue)
      Catch ex As Exception
         Common.ErrorBox(Me, ex.Message)
      End Try
      
   End Sub

   Private Sub btnSetImgLayout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetImgLayout.Click
      Try
         ' All four edges are parsed before SetImLayout. One bad field aborts the whole call, so
         ' no partial layout is sent.
         Dim rect As Twain_Def.twFrame = New Twain_Def.twFrame()
         rect.Left = Convert.ToSingle(txtLeft.Text)
         rect.Top = Convert.ToSingle(txtTop.Text)
         rect.Right = Convert.ToSingle(txtRight.Text)
         rect.Bottom = Convert.ToSingle(txtBottom.Text)
         m_helper.SetImLayout(rect)
      Catch ex As Exception
         Common.ErrorBox(Me, ex.Message)
      End Try
      
   End Sub

   Private Sub btnSetMulty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetMulty.Click
      Try
         Dim IsChecked As Boolean
         IsChecked = chkFeeder.Checked
         ' Only the checkbox state is sent; the image count box is not read here.
         m_helper.SelectFeeder(IsChecked)
      Catch ex As Exception
         Common.ErrorBox(Me, ex.Message)
      End Try
   End Sub

   Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
      ' Rereads every setting from the helper, so the controls show the values the helper reports
      ' after the Set buttons ran.
      LoadAllInformation()
   End Sub

   ''' <summary>
   ''' Value-type pair of a capability bit flag and its display name, used by all three lookup
   ''' tables.
   ''' </summary>
   Private Structure UnitsInfo
      Public bits As Integer
      Public name As String

      Public Sub New(ByVal b As Integer, ByVal n As String)
         bits = b
         name = n
      End Sub
   End Structure
End Class
