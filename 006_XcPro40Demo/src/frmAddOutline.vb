''' <summary>
''' Dialog for a new or edited bookmark: title, open state, style, colour, and a destination
''' that is either a page (with left, top, right, bottom and zoom) or a URL. frmOutlines fills
''' the public fields before an edit and reads them back after OK.
''' </summary>
Public Class frmAddOutline
    Inherits System.Windows.Forms.Form

    Public m_sTitle As String = ""
    ''' <summary>
    ''' A value of 1 ticks the Open box on load. Any other value leaves it unticked, and OK writes
    ''' back only 1 or 0.
    ''' </summary>
    Public m_bOpen As Integer = 1
    ''' <summary>
    ''' Holds bit flags: 2 means bold and 1 means italic, so 3 means both.
    ''' </summary>
    Public m_Style As Integer
    ''' <summary>
    ''' Packs the colour with red in the low byte, green in the next byte and blue in the third, so
    ''' &amp;HFF is pure red.
    ''' </summary>
    Public m_nColor As Integer
    ''' <summary>0: a page of this document, 1: a URL.</summary>
    Public m_OutlineDest As Integer
    ''' <summary>Zero-based page index.</summary>
    Public m_Page As Integer
    Public m_Left As Double
    Public m_Top As Double
    Public m_Right As Double
    Public m_Bottom As Double
    Public m_Zoom As Double
    Public m_Url As String = ""
    ''' <summary>
    ''' True selects the page destination. In edit mode, Load recomputes this from m_OutlineDest, so
    ''' callers set only m_OutlineDest before an edit.
    ''' </summary>
    Public m_bPointPage As Boolean = True

    Private m_bEdit As Boolean

    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkBold As System.Windows.Forms.CheckBox
    Friend WithEvents chkItalic As System.Windows.Forms.CheckBox
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents rdoPage As System.Windows.Forms.RadioButton
    Friend WithEvents udPage As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCoords As System.Windows.Forms.Label
    Friend WithEvents txtLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtTop As System.Windows.Forms.TextBox
    Friend WithEvents txtRight As System.Windows.Forms.TextBox
    Friend WithEvents txtBottom As System.Windows.Forms.TextBox
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents txtZoom As System.Windows.Forms.TextBox
    Friend WithEvents rdoUrl As System.Windows.Forms.RadioButton
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents colorDlg As System.Windows.Forms.ColorDialog

    ''' <summary>
    ''' pagesCount bounds the page spinner. isEdit picks the caption and decides whether Load takes
    ''' the destination from m_OutlineDest.
    ''' </summary>
    Public Sub New(ByVal isEdit As Boolean, ByVal pagesCount As Integer)
        MyBase.New()
        InitializeComponent()
        m_bEdit = isEdit
        ' Keeps at least one page selectable, so a page count of 0 still gives a maximum of 1.
        udPage.Maximum = Math.Max(pagesCount, 1)
        Me.Text = If(isEdit, "Edit bookmark", "New bookmark")
    End Sub

    Private Sub frmAddOutline_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_bEdit Then
            ' An edit derives the destination from m_OutlineDest (0 means page). A new bookmark
            ' keeps the default of True.
            m_bPointPage = (m_OutlineDest = 0)
        End If
        txtTitle.Text = m_sTitle
        chkOpen.Checked = (m_bOpen = 1)
        chkBold.Checked = (m_Style And 2) <> 0
        chkItalic.Checked = (m_Style And 1) <> 0
        ' Unpacks the packed colour: &H102030 gives R=&H30, G=&H20 and B=&H10.
        colorDlg.Color = Color.FromArgb(m_nColor And &HFF, (m_nColor >> 8) And &HFF, (m_nColor >> 16) And &HFF)
        btnColor.BackColor = colorDlg.Color
        rdoPage.Checked = m_bPointPage
        rdoUrl.Checked = Not m_bPointPage
        ' The spinner is one-based while m_Page is zero-based. The value is clamped to 1..Maximum,
        ' because NumericUpDown throws on an out-of-range Value.
        udPage.Value = Math.Min(Math.Max(m_Page + 1, 1), udPage.Maximum)
        txtLeft.Text = m_Left.ToString()
        txtTop.Text = m_Top.ToString()
        txtRight.Text = m_Right.ToString()
        txtBottom.Text = m_Bottom.ToString()
        txtZoom.Text = m_Zoom.ToString()
        ' Shows an empty box when the caller set m_Url to Nothing.
        txtUrl.Text = If(m_Url, "")
    End Sub

    ''' <summary>
    ''' The chosen colour stays in colorDlg until OK packs it into m_nColor, so Cancel discards it.
    ''' </summary>
    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        If DialogResult.OK = colorDlg.ShowDialog() Then
            btnColor.BackColor = colorDlg.Color
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtTitle.Text = "" Then
            MessageBox.Show(Me, "Enter the title", Me.Text)
            Return
        End If
        Try
            m_Left = Convert.ToDouble(txtLeft.Text)
            m_Top = Convert.ToDouble(txtTop.Text)
            m_Right = Convert.ToDouble(txtRight.Text)
            m_Bottom = Convert.ToDouble(txtBottom.Text)
            m_Zoom = Convert.ToDouble(txtZoom.Text)
        Catch ex As FormatException
            MessageBox.Show(Me, ex.Message, Me.Text)
            Return
        End Try
        m_sTitle = txtTitle.Text
        m_bOpen = If(chkOpen.Checked, 1, 0)
        ' Packs the flags the same way Load unpacks them, so bold plus italic gives 3.
        m_Style = If(chkBold.Checked, 2, 0) Or If(chkItalic.Checked, 1, 0)
        ' A VB shift on a Byte masks the count to 0..7, so without CInt the shift by 8 would do
        ' nothing. Red is widened by the Or.
        m_nColor = colorDlg.Color.R Or (CInt(colorDlg.Color.G) << 8) Or (CInt(colorDlg.Color.B) << 16)
        m_bPointPage = rdoPage.Checked
        m_OutlineDest = If(m_bPointPage, 0, 1)
        ' Converts back to zero-based, so spinner value 1 stores page 0.
        m_Page = CInt(udPage.Value) - 1
        m_Url = txtUrl.Text
        ' Tells the ShowDialog caller the values were accepted. Cancel closes through btnCancel's
        ' own DialogResult and leaves the fields untouched.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.chkOpen = New System.Windows.Forms.CheckBox()
        Me.chkBold = New System.Windows.Forms.CheckBox()
        Me.chkItalic = New System.Windows.Forms.CheckBox()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.rdoPage = New System.Windows.Forms.RadioButton()
        Me.udPage = New System.Windows.Forms.NumericUpDown()
        Me.lblCoords = New System.Windows.Forms.Label()
        Me.txtLeft = New System.Windows.Forms.TextBox()
        Me.txtTop = New System.Windows.Forms.TextBox()
        Me.txtRight = New System.Windows.Forms.TextBox()
        Me.txtBottom = New System.Windows.Forms.TextBox()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.txtZoom = New System.Windows.Forms.TextBox()
        Me.rdoUrl = New System.Windows.Forms.RadioButton()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.colorDlg = New System.Windows.Forms.ColorDialog()
        Me.SuspendLayout()
        Me.lblTitle.Location = New System.Drawing.Point(12, 15)
        Me.lblTitle.Size = New System.Drawing.Size(40, 16)
        Me.lblTitle.Text = "Title:"
        Me.txtTitle.Location = New System.Drawing.Point(60, 12)
        Me.txtTitle.Size = New System.Drawing.Size(300, 20)
        Me.chkOpen.Location = New System.Drawing.Point(60, 40)
        Me.chkOpen.Size = New System.Drawing.Size(60, 20)
        Me.chkOpen.Text = "Open"
        Me.chkBold.Location = New System.Drawing.Point(125, 40)
        Me.chkBold.Size = New System.Drawing.Size(55, 20)
        Me.chkBold.Text = "Bold"
        Me.chkItalic.Location = New System.Drawing.Point(185, 40)
        Me.chkItalic.Size = New System.Drawing.Size(60, 20)
        Me.chkItalic.Text = "Italic"
        Me.btnColor.Location = New System.Drawing.Point(285, 38)
        Me.btnColor.Text = "Color..."
        Me.rdoPage.Location = New System.Drawing.Point(12, 70)
        Me.rdoPage.Size = New System.Drawing.Size(60, 20)
        Me.rdoPage.Text = "Page:"
        Me.udPage.Location = New System.Drawing.Point(80, 70)
        Me.udPage.Minimum = 1
        Me.udPage.Size = New System.Drawing.Size(60, 20)
        Me.lblCoords.Location = New System.Drawing.Point(30, 100)
        Me.lblCoords.Size = New System.Drawing.Size(130, 16)
        Me.lblCoords.Text = "Left, top, right, bottom:"
        Me.txtLeft.Location = New System.Drawing.Point(165, 97)
        Me.txtLeft.Size = New System.Drawing.Size(45, 20)
        Me.txtTop.Location = New System.Drawing.Point(215, 97)
        Me.txtTop.Size = New System.Drawing.Size(45, 20)
        Me.txtRight.Location = New System.Drawing.Point(265, 97)
        Me.txtRight.Size = New System.Drawing.Size(45, 20)
        Me.txtBottom.Location = New System.Drawing.Point(315, 97)
        Me.txtBottom.Size = New System.Drawing.Size(45, 20)
        Me.lblZoom.Location = New System.Drawing.Point(30, 127)
        Me.lblZoom.Size = New System.Drawing.Size(130, 16)
        Me.lblZoom.Text = "Zoom:"
        Me.txtZoom.Location = New System.Drawing.Point(165, 124)
        Me.txtZoom.Size = New System.Drawing.Size(45, 20)
        Me.rdoUrl.Location = New System.Drawing.Point(12, 155)
        Me.rdoUrl.Size = New System.Drawing.Size(60, 20)
        Me.rdoUrl.Text = "URL:"
        Me.txtUrl.Location = New System.Drawing.Point(80, 155)
        Me.txtUrl.Size = New System.Drawing.Size(280, 20)
        Me.btnOK.Location = New System.Drawing.Point(204, 190)
        Me.btnOK.Text = "OK"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(285, 190)
        Me.btnCancel.Text = "Cancel"
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(374, 226)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTitle, Me.txtTitle, Me.chkOpen, Me.chkBold, Me.chkItalic, _
            Me.btnColor, Me.rdoPage, Me.udPage, Me.lblCoords, Me.txtLeft, Me.txtTop, Me.txtRight, Me.txtBottom, Me.lblZoom, _
            Me.txtZoom, Me.rdoUrl, Me.txtUrl, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

End Class
