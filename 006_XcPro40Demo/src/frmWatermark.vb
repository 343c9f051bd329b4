' Windows form that opens a PDF, gathers watermark settings, fills a PXC_Watermark structure and
' writes the watermarked document to a chosen file. The radio-button, list and up-down handlers
' copy the user's choices into member fields, and btnOK_Click combines those fields with values it
' reads straight from the controls. The document handle m_pdf is set up when an input PDF is
' picked, is released before another file is read, after a successful save and when the form
' closes. The steps must run in order: reading the input enables the settings and the output
' button, and choosing an output path enables OK.
Imports System.Runtime.InteropServices

Public Class frmWatermark

    ''' <summary>
    ''' The defaults set here (text watermark, all pages, foreground, keep aspect) match the radio
    ''' buttons and check box that frmWatermark_Load checks, so the fields are consistent before any
    ''' change event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        '' init Members
        m_WaterType = PXC_WaterType.WaterType_Text
        m_WaterAngle = 0
        m_WaterPlace = PXC_WaterPlaceType.PlaceType_AllPages
        m_WaterOrder = PXC_WaterPlaceOrder.PlaceOrder_Foreground
        m_bKeepAspect = True
    End Sub

    Private Sub btnInputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputPDF.Click
        openFileDlg.Filter = "PDF Files|*.pdf"
        Dim retVal As Integer
        If System.Windows.Forms.DialogResult.OK = openFileDlg.ShowDialog() Then
            Try
                m_strFileName = openFileDlg.FileName
                txtInputPDF.Text = m_strFileName

                ' Releases the handle from an earlier input file so that picking a second file
                ' does not leave the first document allocated.
                If m_pdf <> 0 Then
                    PXCp_Delete(m_pdf)
                    m_pdf = 0
                End If

                retVal = PXCp_Init(m_pdf, g_RegKey, g_DevCode)
                retVal = PXCp_ReadDocumentW(m_pdf, m_strFileName, 0)
                ' Only the read result is checked; a failure jumps to the Catch, which shows the
                ' message and leaves the controls as they were.
                If PXCp_Error.IS_DS_FAILED(retVal) Then Throw New Exception(PXCp_Error.GetDSErrorString(retVal))
                retVal = PXCp_GetPagesCount(m_pdf, m_PagesCount)
                txtPagesCount.Text = m_PagesCount.ToString

                ' The page spinner is bounded by the document's page count; only the image branch
                ' of btnOK_Click reads it.
                udPageNum.Minimum = 1
                udPageNum.Maximum = m_PagesCount
                udPageNum.Increment = 1

                ' Enables the settings but not btnOK, which stays off until an output path is
                ' chosen in btnOutputPDF_Click.
                EnableAll(True)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Switches all the watermark settings and the output controls together; btnOK is not in this
    ''' list and is handled separately.
    ''' </summary>
    Private Sub EnableAll(ByVal bEnabled As Boolean)
        grpWaterType.Enabled = bEnabled
        grpWaterAngle.Enabled = bEnabled
        grpWaterImageSet.Enabled = bEnabled
        grpWaterTextSet.Enabled = bEnabled
        grpPlace.Enabled = bEnabled
        grpOrder.Enabled = bEnabled
        btnOutputPDF.Enabled = bEnabled
        lblOutputPDF.Enabled = bEnabled
        chkTransparency.Enabled = bEnabled
    End Sub

#Region "Member variables"

    Private m_pdf As Integer                                                ' document handle
    Private m_PagesCount As Integer
    Private m_strFileName As String                                         ' source file name
    Private m_strToOutput As String                                         ' destination file name
    Private m_WaterType As PXC_WaterType                                    ' watermark type
    Private m_WaterAngle As Integer                                         ' watermark angle
    Private m_WaterPlace As PXC_WaterPlaceType
    Private m_WaterOrder As PXC_WaterPlaceOrder

    ''' <summary>
    ''' Indexes into m_FontNames and m_TRModes, kept current by the two list SelectedIndexChanged
    ''' handlers and read in btnOK_Click.
    ''' </summary>
    Private m_FontID As Integer
    Private m_ModeID As Integer
    ''' <summary>
    ''' Set by btnTextColor_Click, but btnOK_Click builds the color from colorDlg.Color, not from
    ''' this field.
    ''' </summary>
    Private m_Color As Color
    Private m_ImageFileName As String
    Private m_bKeepAspect As Boolean

#End Region

    ' service constants
    Private m_FontNames As String() = New String() {"Courier New", _
                                    "Courier New Bold", _
                                    "Courier New Italic", _
                                    "Courier New BoldItalic", _
                                    "Helvetica", _
                                    "Helvetica Bold", _
                                    "Helvetica Italic", _
                                    "Helvetica BoldItalic", _
                                    "Times New Roman", _
                                    "Times New Roman Bold", _
                                    "Times New Roman Italic", _
                                    "Times New Roman BoldItalic", _
                                    "Symbol", _
                                    "Zapfdingbats"}

    ''' <summary>
    ''' Parallel to m_TRModes: the same index gives the name shown in lstTextMode and the rendering
    ''' mode sent to the library.
    ''' </summary>
    Private m_ModeNames As String() = New String() {"FILL", _
                                    "STROKE", _
                                    "FILLSTROKE", _
                                    "NONE"}

    ''' <summary>
    ''' Holds the enum values converted to strings; btnOK_Click turns them back with CInt and then
    ''' CType. For example, index 2 selects "FILLSTROKE" here and TR_FillStroke in the other array.
    ''' </summary>
    Private m_TRModes As String() = New String() {PXC_TextRenderingMode.TR_Fill, _
                                    PXC_TextRenderingMode.TR_Stroke, _
                                    PXC_TextRenderingMode.TR_FillStroke, _
                                    PXC_TextRenderingMode.TR_None}

    Private Sub frmWatermark_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings stay disabled until btnInputPDF_Click has read a document.
        EnableAll(False)

        grpWaterTextSet.Visible = True
        grpWaterImageSet.Visible = False

        rdoAll.Checked = True
        rdoForeground.Checked = True
        rdoText.Checked = True

        InitFontAndModeLists()
        chkKeepAspect.Checked = True
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to 0 raises SelectedIndexChanged, so m_FontID and m_ModeID start at 0,
    ''' in step with the text boxes.
    ''' </summary>
    Private Sub InitFontAndModeLists()
        Dim I As Integer
        For I = 0 To m_FontNames.Length - 1
            lstFont.Items.Add(m_FontNames(I))
        Next

        For I = 0 To m_ModeNames.Length - 1
            lstTextMode.Items.Add(m_ModeNames(I))
        Next

        txtFontSize.Text = "20"
        txtLineWidth.Text = "2"

        txtFont.Text = m_FontNames(0)
        txtTextMode.Text = m_ModeNames(0)
        lstFont.SelectedIndex = 0
        lstTextMode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Shows only the text settings and records the type that decides which branch btnOK_Click
    ''' fills.
    ''' </summary>
    Private Sub rdoText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoText.CheckedChanged
        grpWaterTextSet.Visible = True
        grpWaterImageSet.Visible = False

        m_WaterType = PXC_WaterType.WaterType_Text
    End Sub

    Private Sub rdoImage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoImage.CheckedChanged
        grpWaterTextSet.Visible = False
        grpWaterImageSet.Visible = True

        m_WaterType = PXC_WaterType.WaterType_Image
    End Sub

    Private Sub rdoAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAll.CheckedChanged
        m_WaterPlace = PXC_WaterPlaceType.PlaceType_AllPages
    End Sub

    Private Sub rdoEven_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEven.CheckedChanged
        m_WaterPlace = PXC_WaterPlaceType.PlaceType_EvenPages
    End Sub

    Private Sub rdoOdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOdd.CheckedChanged
        m_WaterPlace = PXC_WaterPlaceType.PlaceType_OddPages
    End Sub

    Private Sub rdoForeground_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoForeground.CheckedChanged
        m_WaterOrder = PXC_WaterPlaceOrder.PlaceOrder_Foreground
    End Sub

    Private Sub rdoBackground_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoBackground.CheckedChanged
        m_WaterOrder = PXC_WaterPlaceOrder.PlaceOrder_Background
    End Sub

    ''' <summary>
    ''' m_WaterAngle is kept current here, but btnOK_Click reads udAngle.Value directly and clamps
    ''' it.
    ''' </summary>
    Private Sub udAngle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udAngle.ValueChanged
        m_WaterAngle = CInt(udAngle.Value)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim retVal As Integer
        Dim structWaterMark As PXC_Watermark

        ' Runs only when both an input and an output path have been chosen; otherwise the click
        ' does nothing.
        If m_strFileName <> "" And m_strToOutput <> "" Then
            Try
                retVal = 0

                structWaterMark = New PXC_Watermark

                ' 127 gives about half opacity on the 0 to 255 scale, and 255 is fully opaque.
                If chkTransparency.Checked() Then
                    structWaterMark.m_Opacity = 127
                Else
                    structWaterMark.m_Opacity = 255
                End If

                ' Records the structure's unmanaged size as Marshal.SizeOf computes it for this
                ' type.
                structWaterMark.m_Size = Marshal.SizeOf(structWaterMark)
                structWaterMark.m_Type = m_WaterType

                ' Angles above 360 are capped, so 400 becomes 360, while values up to 360 pass
                ' through unchanged.
                If udAngle.Value > 360 Then
                    structWaterMark.m_Angle = 360
                Else
                    structWaterMark.m_Angle = CInt(udAngle.Value)
                End If

                structWaterMark.m_PlaceType = m_WaterPlace
                structWaterMark.m_PlaceOrder = m_WaterOrder

                Dim waterText As String = ""

                If m_WaterType = PXC_WaterType.WaterType_Text Then
                    waterText = txtWaterText.Text

                    ' Gives a 64-element Short buffer that StringToShortArr fills from the font
                    ' name picked by m_FontID.
                    structWaterMark.m_FontName = New Short(63) {}
                    StringToShortArr(m_FontNames(m_FontID), structWaterMark.m_FontName)

                    ' Convert.ToInt32 throws on non-numeric text, which the Catch reports without
                    ' saving anything.
                    Dim fontSize As Integer = Convert.ToInt32(txtFontSize.Text)
                    structWaterMark.m_FontSize = fontSize
                    structWaterMark.m_Mode = CType(CInt(m_TRModes(m_ModeID)), PXC_TextRenderingMode)
                    Dim lineWidth As Integer = Convert.ToInt32(txtLineWidth.Text)
                    structWaterMark.m_LineWidth = lineWidth

                    Dim red As Byte = colorDlg.Color.R
                    Dim green As Byte = colorDlg.Color.G
                    Dim blue As Byte = colorDlg.Color.B

                    ' Packs the color with red in the low byte, green in the next and blue in the
                    ' third; for example R=255, G=128, B=0 gives 255 + 128*256 = 33023.
                    structWaterMark.m_FColor = red
                    structWaterMark.m_FColor = structWaterMark.m_FColor Or (Convert.ToInt32(green) << 8)
                    structWaterMark.m_FColor = structWaterMark.m_FColor Or (Convert.ToInt32(blue) << 16)

                Else
                    ' Gives a 260-element buffer for the image path taken from m_ImageFileName.
                    structWaterMark.m_FileName = New Short(259) {}

                    StringToShortArr(m_ImageFileName, structWaterMark.m_FileName)

                    Dim placePgNum As Integer = Convert.ToInt32(udPageNum.Value)
                    ' A page number above the document's page count is cut back to that count.
                    If placePgNum > m_PagesCount Then
                        placePgNum = m_PagesCount
                    End If

                    ' In the image branch this overwrites the All/Even/Odd value set above with
                    ' the page number minus one, so page 3 is stored as 2.
                    structWaterMark.m_PlaceType = CType(placePgNum - 1, PXC_WaterPlaceType)
                    structWaterMark.m_ImagePageNumber = 0
                    Dim wmWidth As Integer = Convert.ToInt32(txtWidth.Text)
                    Dim wmHeight As Integer = Convert.ToInt32(txtHeight.Text)

                    structWaterMark.m_Width = wmWidth
                    structWaterMark.m_Height = wmHeight
                    structWaterMark.m_TransColor = -1
                    ' The structure holds the flag as an integer, 1 or 0, not as a Boolean.
                    If m_bKeepAspect Then
                        structWaterMark.m_bKeepAspect = 1
                    Else
                        structWaterMark.m_bKeepAspect = 0
                    End If
                End If

                ' The text buffer is always filled; in the image branch waterText is still empty.
                structWaterMark.m_Text = New Short(255) {}
                StringToShortArr(waterText, structWaterMark.m_Text)

                retVal = PXCp_AddWatermark(m_pdf, structWaterMark)

                ' save result
                If PXCp_Error.IS_DS_SUCCESSFUL(retVal) Then retVal = PXCp_WriteDocumentW(m_pdf, m_strToOutput, PXCp_CreationDisposition.PXCp_CreationDisposition_Overwrite, 0)
                ' A failure from either call, adding or writing, becomes an exception that the
                ' Catch shows.
                If PXCp_Error.IS_DS_FAILED(retVal) Then Throw New Exception(PXCp_Error.GetDSErrorString(retVal))
                ' Releasing the handle here and zeroing it stops frmWatermark_FormClosed from
                ' releasing it a second time.
                PXCp_Delete(m_pdf)
                m_pdf = 0
                Me.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PDF Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning leaves DialogResult unset, so the caller does not get OK after a
                ' failure.
                Return
            End Try
            ' Reached only after the document has been written and the form closed, so OK tells
            ' the caller the output file exists.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextColor.Click
        ' The chosen color is kept in colorDlg, where btnOK_Click reads it later; the label just
        ' shows it.
        If System.Windows.Forms.DialogResult.OK = colorDlg.ShowDialog(Me) Then
            m_Color = colorDlg.Color
            lblTextColor.BackColor = m_Color
        End If

    End Sub

    Private Sub lstFont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFont.SelectedIndexChanged
        Dim curSelIndex As Integer = lstFont.SelectedIndex
        ' SelectedIndex can be -1 when nothing is selected, and then the previous m_FontID is
        ' kept.
        If curSelIndex >= 0 Then
            txtFont.Text = lstFont.SelectedItem.ToString()
            m_FontID = curSelIndex
        End If
    End Sub

    Private Sub lstTextMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTextMode.SelectedIndexChanged
        Dim curSelIndex As Integer = lstTextMode.SelectedIndex
        ' Same guard as for the font list, so m_ModeID always remains a valid index into
        ' m_TRModes.
        If curSelIndex >= 0 Then
            txtTextMode.Text = lstTextMode.SelectedItem.ToString()
            m_ModeID = curSelIndex
        End If

    End Sub

    Private Sub btnImageFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageFile.Click
        m_ImageFileName = GetSelectedImage(openFileDlg)
        txtImageFile.Text = m_ImageFileName
    End Sub

    Private Sub btnOutputPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputPDF.Click
        saveFileDlg.Filter = "PDF Files|*.pdf"
        If System.Windows.Forms.DialogResult.OK = saveFileDlg.ShowDialog() Then
            m_strToOutput = saveFileDlg.FileName
            txtOutputPDF.Text = m_strToOutput
            ' OK becomes available only once a destination exists, which is one half of the check
            ' in btnOK_Click.
            btnOK.Enabled = True
        End If

    End Sub

    Private Sub chkKeepAspect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepAspect.CheckedChanged
        m_bKeepAspect = chkKeepAspect.Checked
    End Sub

    ''' <summary>
    ''' Returns the destination path chosen in btnOutputPDF_Click, or Nothing if none was chosen.
    ''' </summary>
    Public Function GetOutputStr() As String
        GetOutputStr = m_strToOutput
    End Function 'GetOutputStr

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmWatermark_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the handle if it is still held, which happens after Cancel, after a failed save
        ' or after reading a file without saving.
        If m_pdf <> 0 Then
            PXCp_Delete(m_pdf)
            m_pdf = 0
        End If
    End Sub
End Class
