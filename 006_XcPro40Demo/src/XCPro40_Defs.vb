''' <summary>
''' Declarations of the xcpro40 PDF library, with the helpers the dialogs share. Handles are
''' Integer; every Integer result is a status that PXCp_Error tests (failure is negative).
''' Page numbers are zero-based.
''' </summary>
Public Module XCPro40_Defs

    ' Licence strings handed to PXCp_Init: placeholders, no key is made here.
    Public g_RegKey As String = "Key"
    Public g_DevCode As String = "Code"

#Region " Structures and enums "

    ''' <summary>
    ''' VB structures are laid out sequentially in field order, and that is the layout the library
    ''' reads by reference. Fields here and below must not be reordered or retyped.
    ''' </summary>
    Public Structure PXC_RectF
        Public left As Double
        Public top As Double
        Public right As Double
        Public bottom As Double
    End Structure

    ''' <summary>
    ''' The six numbers follow the PDF transformation matrix convention: x' = a*x + c*y + e and y' =
    ''' b*x + d*y + f.
    ''' </summary>
    Public Structure PXC_Matrix
        Public a As Double
        Public b As Double
        Public c As Double
        Public d As Double
        Public e As Double
        Public f As Double
    End Structure

    ''' <summary>Zero-based inclusive page range; InsertBefore -1 appends at the end.</summary>
    Public Structure PXCp_CopyPageRange
        ''' <summary>
        ''' For example, StartPage 0, EndPage 2 and InsertBefore -1 copy three pages to the end of
        ''' the target document.
        ''' </summary>
        Public StartPage As Integer
        Public EndPage As Integer
        Public InsertBefore As Integer
    End Structure

    ''' <summary>fmtID is a four-character format code such as "PNG ".</summary>
    Public Structure PXCp_SaveImageOptions
        Public fmtID As Integer
        Public imgType As Integer
        Public bConvertToGray As Integer
        Public bDither As Integer
        Public bWriteAlpha As Integer
        Public xDPI As Integer
        Public yDPI As Integer
        Public CompressionMethod As Integer
        Public CompressionLevel As Integer
        Public bAppendToExisting As Integer
    End Structure

    ''' <summary>A page destination (DestType 0) or a web link (DestType 1, URL).</summary>
    Public Structure PXCp_BMDestination
        Public DestType As Integer
        Public Mask As Integer
        Public PageNumber As Integer
        Public Left As Double
        Public Top As Double
        Public Right As Double
        Public Bottom As Double
        Public Zoom As Double
        ''' <summary>
        ''' URL is a raw pointer with its length given separately in LengthOfURL. The memory it
        ''' points to belongs to the caller and must stay valid while the structure is in use.
        ''' </summary>
        Public URL As IntPtr
        Public LengthOfURL As Integer
    End Structure

    ''' <summary>
    ''' TitleW points to a buffer of LengthOfTitle characters; a get with no buffer reports the
    ''' length only. Style: 1 italic, 2 bold. Color: 0x00BBGGRR.
    ''' </summary>
    Public Structure PXCp_BMInfo
        Public cbSize As Integer
        Public Mask As Integer
        Public TitleW As IntPtr
        Public LengthOfTitle As Integer
        Public bOpen As Integer
        Public Style As Integer
        Public Color As Integer
        Public Destination As PXCp_BMDestination
    End Structure

    Public Structure PXC_Watermark
        Public m_Size As Integer
        Public m_Type As PXC_WaterType
        Public m_Angle As Integer
        Public m_PlaceType As PXC_WaterPlaceType
        Public m_PlaceOrder As PXC_WaterPlaceOrder
        Public m_Opacity As Integer
        ''' <summary>
        ''' ByValArray embeds a fixed 64-element array inside the structure. The managed array must
        ''' be allocated with that many elements before the call, and the same holds for the 260 and
        ''' 256 arrays below.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)> Public m_FontName() As Short
        Public m_FontSize As Integer
        Public m_Mode As PXC_TextRenderingMode
        Public m_LineWidth As Integer
        Public m_FColor As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=260)> Public m_FileName() As Short
        Public m_ImagePageNumber As Integer
        Public m_Width As Integer
        Public m_Height As Integer
        Public m_TransColor As Integer
        Public m_bKeepAspect As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=256)> Public m_Text() As Short
    End Structure

    Public Enum PXCp_CreationDisposition
        PXCp_CreationDisposition_Overwrite = 0
    End Enum

    Public Enum PXC_PageBox
        PB_MediaBox = 0
        PB_CropBox = 1
        PB_BleedBox = 2
        PB_TrimBox = 3
        PB_ArtBox = 4
    End Enum

    Public Enum PXC_StdInfoField
        InfoField_Title = 0
        InfoField_Author = 1
        InfoField_Subject = 2
        InfoField_Keywords = 3
        InfoField_Creator = 4
        InfoField_Producer = 5
    End Enum

    Public Enum PXC_SpecVersion
        ''' <summary>
        ''' Later members count up from &amp;H10, so PXC_Version_1_4 is &amp;H14 and PXC_Version_1_6
        ''' is &amp;H16.
        ''' </summary>
        PXC_Version_1_0 = &H10
        PXC_Version_1_1
        PXC_Version_1_2
        PXC_Version_1_3
        PXC_Version_1_4
        PXC_Version_1_5
        PXC_Version_1_6
    End Enum

    Public Enum PXC_WaterType
        WaterType_Text = 0
        WaterType_Image = 1
    End Enum

    ''' <summary>Negative, so that a zero-based page index can stand in its place.</summary>
    Public Enum PXC_WaterPlaceType
        PlaceType_AllPages = -1
        PlaceType_EvenPages = -2
        PlaceType_OddPages = -3
    End Enum

    Public Enum PXC_WaterPlaceOrder
        PlaceOrder_Foreground = 0
        PlaceOrder_Background = 1
    End Enum

    Public Enum PXC_TextRenderingMode
        TR_Fill = 0
        TR_Stroke = 1
        TR_FillStroke = 2
        TR_None = 3
    End Enum

    Public Enum PXCp_OutlinePos
        PBM_CHILD = 4
        PBM_NEXT = 2
    End Enum

#End Region

#Region " Functions "

    ''' <summary>
    ''' Declarations without a CharSet marshal String and StringBuilder as ANSI; only those marked
    ''' CharSet.Unicode pass UTF-16. pdf comes back by reference as the handle every other call
    ''' takes.
    ''' </summary>
    <DllImport("xcpro40")> Public Function PXCp_Init(ByRef pdf As Integer, ByVal key As String, ByVal devCode As String) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_Delete(ByVal pdf As Integer) As Integer
    End Function
    ''' <summary>
    ''' flags is passed straight through; the file name goes as UTF-16.
    ''' </summary>
    <DllImport("xcpro40", CharSet:=CharSet.Unicode)> Public Function PXCp_ReadDocumentW(ByVal pdf As Integer, ByVal fileName As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("xcpro40", CharSet:=CharSet.Unicode)> Public Function PXCp_WriteDocumentW(ByVal pdf As Integer, ByVal fileName As String, ByVal disposition As PXCp_CreationDisposition, ByVal flags As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_GetPagesCount(ByVal pdf As Integer, ByRef count As Integer) As Integer
    End Function
    ''' <summary>
    ''' ranges is marshalled as an array of structures. count is how many entries the library reads
    ''' from it.
    ''' </summary>
    <DllImport("xcpro40")> Public Function PXCp_InsertPagesTo(ByVal src As Integer, ByVal dst As Integer, ByVal ranges() As PXCp_CopyPageRange, ByVal count As Integer, ByVal flags As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_RemovePage(ByVal pdf As Integer, ByVal page As Integer) As Integer
    End Function
    ''' <summary>Answers &H820F2716 when the page has no such box.</summary>
    <DllImport("xcpro40")> Public Function PXCp_PageGetBox(ByVal pdf As Integer, ByVal page As Integer, ByVal box As PXC_PageBox, ByRef rect As PXC_RectF) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_PageSetBox(ByVal pdf As Integer, ByVal page As Integer, ByVal box As PXC_PageBox, ByRef rect As PXC_RectF) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_PageGetRotate(ByVal pdf As Integer, ByVal page As Integer, ByRef angle As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_PageSetRotate(ByVal pdf As Integer, ByVal page As Integer, ByVal angle As Integer) As Integer
    End Function
    ''' <summary>
    ''' len gives the buffer's length in characters and comes back as the text's length; an
    ''' empty buffer asks for the length only.
    ''' </summary>
    <DllImport("xcpro40", CharSet:=CharSet.Unicode)> Public Function PXCp_GetDocumentInfoW(ByVal pdf As Integer, ByVal field As PXC_StdInfoField, ByVal buf As String, ByRef len As Integer) As Integer
    End Function
    ''' <summary>
    ''' version comes back typed as PXC_SpecVersion, so it compares directly with the enum members.
    ''' </summary>
    <DllImport("xcpro40")> Public Function PXCp_GetSpecVersion(ByVal pdf As Integer, ByRef version As PXC_SpecVersion) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_SetSpecVersion(ByVal pdf As Integer, ByVal version As PXC_SpecVersion) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_OptimizeFonts(ByVal pdf As Integer, ByVal flags As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_OptimizeRemoveNamedDests(ByVal pdf As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_OptimizeStreamCompression(ByVal pdf As Integer) As Integer
    End Function

    <DllImport("xcpro40")> Public Function PXCp_ImageGetCountOnPage(ByVal pdf As Integer, ByVal page As Integer, ByRef count As Integer) As Integer
    End Function
    ''' <summary>
    ''' image comes back as a handle for PXCp_SaveDocImageIntoFileW and PXCp_GetDocImageAsXCPage.
    ''' matrix is filled by reference.
    ''' </summary>
    <DllImport("xcpro40")> Public Function PXCp_ImageGetFromPage(ByVal pdf As Integer, ByVal page As Integer, ByVal index As Integer, ByRef image As Integer, ByRef matrix As PXC_Matrix) As Integer
    End Function
    ''' <summary>
    ''' options goes by reference, so the structure's field layout must match what the library
    ''' reads.
    ''' </summary>
    <DllImport("xcpro40", CharSet:=CharSet.Unicode)> Public Function PXCp_SaveDocImageIntoFileW(ByVal pdf As Integer, ByVal image As Integer, ByVal fileName As String, ByRef options As PXCp_SaveImageOptions) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_GetDocImageAsXCPage(ByVal pdf As Integer, ByVal image As Integer, ByRef page As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_AddWatermark(ByVal pdf As Integer, ByRef watermark As PXC_Watermark) As Integer
    End Function

    ''' <summary>
    ''' The root item is returned as a handle that PXCp_BMGetItem and PXCp_BMInsertItem can start
    ''' from.
    ''' </summary>
    <DllImport("xcpro40")> Public Function PXCp_GetRootBMItem(ByVal pdf As Integer, ByRef item As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_BMGetItem(ByVal pdf As Integer, ByVal item As Integer, ByVal pos As PXCp_OutlinePos, ByRef result As Integer) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_BMGetItemInfo(ByVal pdf As Integer, ByVal item As Integer, ByRef info As PXCp_BMInfo) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_BMSetItemInfo(ByVal pdf As Integer, ByVal item As Integer, ByRef info As PXCp_BMInfo) As Integer
    End Function
    ''' <summary>pos 6 inserts the new item as the last child of item.</summary>
    <DllImport("xcpro40")> Public Function PXCp_BMInsertItem(ByVal pdf As Integer, ByVal item As Integer, ByVal pos As Integer, ByRef newItem As Integer, ByRef info As PXCp_BMInfo) As Integer
    End Function
    <DllImport("xcpro40")> Public Function PXCp_BMDeleteItem(ByVal pdf As Integer, ByVal item As Integer) As Integer
    End Function

    ''' <summary>The text of a page in reading order; the same two-call pattern as PXCp_GetDocumentInfoW.</summary>
    <DllImport("xcpro40", CharSet:=CharSet.Unicode)> Public Function PXCp_GetPageTextW(ByVal pdf As Integer, ByVal page As Integer, ByVal buf As String, ByRef len As Integer) As Integer
    End Function

    ''' <summary>Writes the error's text into buf; returns the length it needs.</summary>
    <DllImport("xcpro40")> Public Function PXCp_Err_FormatErrorCode(ByVal code As Integer, ByVal buf As System.Text.StringBuilder, ByVal maxlen As Integer) As Integer
    End Function

#End Region

#Region " Shell "

    Public Structure BROWSEINFO
        Public hwndOwner As Integer
        Public pidlRoot As Integer
        Public pszDisplayName As String
        Public lpszTitle As String
        Public ulFlags As Integer
        Public lpfn As Integer
        Public lParam As Integer
        Public iImage As Integer
    End Structure

    ''' <summary>Shows the folder picker; returns the chosen folder's id, or 0 on cancel.</summary>
    <DllImport("shell32")> Public Function SHBrowseForFolder(ByRef info As BROWSEINFO) As Integer
    End Function
    ''' <summary>path must hold 260 characters.</summary>
    <DllImport("shell32")> Public Function SHGetPathFromIDList(ByVal pidl As Integer, ByVal path As System.Text.StringBuilder) As Integer
    End Function

#End Region

#Region " Helpers "

    ''' <summary>Lets the user pick an image file; returns its path, or "" on cancel.</summary>
    Public Function GetSelectedImage(ByVal dlg As OpenFileDialog) As String
        ' Any filter already set on dlg is replaced each time. "All Files" stays as the second
        ' choice.
        dlg.Filter = "Image Files|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff|All Files|*.*"
        ' Any result but OK, including Cancel, returns "".
        If DialogResult.OK = dlg.ShowDialog() Then
            Return dlg.FileName
        End If
        Return ""
    End Function

    Public Function GetFileSize(ByVal fileName As String) As Integer
        ' CInt of the Long length throws OverflowException for a file longer than Integer.MaxValue
        ' bytes, about 2 GB.
        Return CInt(New System.IO.FileInfo(fileName).Length)
    End Function

    ''' <summary>Groups the digits by three with spaces: "1234567" gives "1 234 567".</summary>
    Public Function GetSeparatedString(ByVal digits As String) As String
        Dim i As Integer
        ' The bounds are computed once and spaces are inserted from the right, so earlier
        ' positions stay valid. "1234" runs only i = 1 and gives "1 234"; three or fewer digits
        ' start below 1 and come back unchanged.
        For i = digits.Length - 3 To 1 Step -3
            digits = digits.Insert(i, " ")
        Next
        Return digits
    End Function

    ''' <summary>Copies the characters into arr, which must be long enough; no terminator is written.</summary>
    Public Sub StringToShortArr(ByVal text As String, ByVal arr() As Short)
        Dim i As Integer
        For i = 0 To text.Length - 1
            ' Each character is copied as its UTF-16 code. Elements past the text keep what arr
            ' already held, so a freshly allocated array has zeros there.
            arr(i) = CShort(AscW(text(i)))
        Next
    End Sub

#End Region

End Module

''' <summary>Tests the library's status codes and shows their texts.</summary>
Public Class PXCp_Error

    Public Shared Function IS_DS_SUCCESSFUL(ByVal code As Integer) As Boolean
        ' Zero and positive codes both count as success. A hex literal with the high bit set, such
        ' as &H820F2716, is a negative Integer in VB and so tests as failed.
        Return code >= 0
    End Function

    Public Shared Function IS_DS_FAILED(ByVal code As Integer) As Boolean
        Return code < 0
    End Function

    Public Shared Function GetDSErrorString(ByVal code As Integer) As String
        ' The buffer holds 512 characters. The length the formatter returns is not checked, so the
        ' result is whatever text was written into buf.
        Dim buf As New System.Text.StringBuilder(512)
        XCPro40_Defs.PXCp_Err_FormatErrorCode(code, buf, buf.Capacity)
        Return buf.ToString()
    End Function

    Public Shared Sub ShowDSErrorString(ByVal owner As Form, ByVal code As Integer)
        ' The owner form's title is used as the caption of the error box.
        MessageBox.Show(owner, GetDSErrorString(code), owner.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
