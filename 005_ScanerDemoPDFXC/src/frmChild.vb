' Shows one scanned image, handed in as a packed DIB in unmanaged memory, in a child window and
' can save it as a one-page PDF. Initialize copies the DIB into a buffer the form owns, has
' GetBitmapInfo turn it top-down, and wraps its rows in a Bitmap. The Load handler then shows that
' Bitmap. SaveToFile reads the same buffer again, builds a GDI bitmap from it and passes that
' bitmap to the PXC_ calls. Initialize has to run before the form loads for anything to show.
Imports System.Runtime.InteropServices

Partial Public Class frmChild

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	<DllImport("user32")> Public Shared Function GetDC(ByVal hWnd As Integer) As Integer
	End Function
	<DllImport("user32")> Public Shared Function ReleaseDC(ByVal hWnd As Integer, ByVal hDC As Integer) As Integer
	End Function
	<DllImport("gdi32")> Public Shared Function DeleteDC(ByVal hdc As Integer) As Integer
	End Function
	<DllImport("gdi32")> Public Shared Function CreateCompatibleDC(ByVal hdc As Integer) As Integer
	End Function
	<DllImport("gdi32")> Public Shared Function CreateDIBitmap(ByVal hdc As Integer, ByVal lpbmih As IntPtr, ByVal fdwInit As Integer, ByVal lpbInit As IntPtr, ByVal lpbmi As IntPtr, ByVal fuUsage As Integer) As Integer
	End Function

	<DllImport("gdi32")> Public Shared Function SelectObject(ByVal hdc As Integer, ByVal obj As Integer) As Integer
	End Function
	<DllImport("gdi32")> Public Shared Function DeleteObject(ByVal obj As Integer) As Integer
	End Function

	''' <summary>
	''' Reads the value like an HRESULT, where the top bit marks failure: &amp;H80004005 fails,
	''' while 0 and every positive value succeed.
	''' </summary>
	Public Shared Function IS_DS_SUCCESSFUL(ByVal x As Integer) As Boolean
		Return (((x) And &H80000000) = 0)
	End Function

	Public Shared Function IS_DS_FAILED(ByVal x As Integer) As Boolean
		Return (((x) And &H80000000) <> 0)
	End Function

	''' <summary>
	''' Mirrors the Win32 header at the start of a packed DIB and is read straight from unmanaged
	''' memory, so field order and sizes must stay as they are.
	''' </summary>
	<StructLayout(LayoutKind.Sequential, Pack:=1)> Private Structure BITMAPINFOHEADER
		Public biSize As Integer
		Public biWidth As Integer
		Public biHeight As Integer
		Public biPlanes As Short
		Public biBitCount As Short
		Public biCompression As Integer
		Public biSizeImage As Integer
		Public biXPelsPerMeter As Integer
		Public biYPelsPerMeter As Integer
		Public biClrUsed As Integer
		Public biClrImportant As Integer
	End Structure

	''' <summary>
	''' DIB compression codes; only BI_BITFIELDS changes how the colour table size is counted.
	''' </summary>
	Private Const BI_BITFIELDS As Integer = 3
	Private Const BI_RLE8 As Integer = 1
	Private Const BI_RLE4 As Integer = 2

	''' <summary>
	''' Shows nothing unless Initialize has already built m_Bitmap.
	''' </summary>
	Private Sub frmChild_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		DrawImage()
	End Sub

	Private m_UserData As Integer
	Private m_Bitmap As Bitmap
	Private m_DataSize As Integer
	Private m_BitmapData As IntPtr
	''' <summary>
	''' Copies the caller's bytes, through a managed array, into m_BitmapData, so the caller may
	''' free pData afterwards. Any error, such as an unsupported bit depth or a short DIB, appears
	''' in a box and leaves m_Bitmap as Nothing.
	''' </summary>
	Public Sub Initialize(ByVal userdata As Integer, ByVal pData As IntPtr, ByVal DataSize As Integer)
		m_UserData = userdata
		Try
			m_DataSize = DataSize
			Dim BitmapData(DataSize) As Byte

			m_BitmapData = Marshal.AllocHGlobal(DataSize)
			Marshal.Copy(pData, BitmapData, 0, DataSize)
			Marshal.Copy(BitmapData, 0, m_BitmapData, DataSize)

			Dim width As Integer
			Dim height As Integer
			Dim format As Imaging.PixelFormat
			Dim stride As Integer
			Dim PaletteSize As Integer = 0
			Dim pPaletteBuf As IntPtr
			Dim pBits As IntPtr
			Dim BitmapInfoHeader As BITMAPINFOHEADER

			GetBitmapInfo(m_BitmapData, m_DataSize, width, height, format, pPaletteBuf, PaletteSize, stride, pBits, BitmapInfoHeader)

			' This Bitmap constructor takes pBits as its first row and reads pixels from
			' m_BitmapData rather than copying them, so that buffer must outlive m_Bitmap.
			m_Bitmap = New Bitmap(width, height, stride, format, pBits)
		Catch ex As Exception
			ErrorBox(Me, ex.Message)
		End Try
	End Sub

	Public Sub DrawImage()
		Try
			If m_Bitmap Is Nothing Then Exit Sub

			pictureBox.Image = m_Bitmap
			pictureBox.Size = New Size(m_Bitmap.Size.Width, m_Bitmap.Size.Height)
		Catch ex As Exception
			ErrorBox(Me, ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Converts inches to PDF points: 8.5 gives 612 and 11 gives 792, a letter-size page.
	''' </summary>
	Private Function I2L(ByVal x As Double) As Double
		Return x * 72
	End Function

	Public Function SaveToFile() As Boolean
		Dim filename As String = ""

		' Both values are set only by Initialize, so nothing can be saved until Initialize has
		' run.
		If m_DataSize = 0 Or m_BitmapData = IntPtr.Zero Then
			ErrorBox(Me, "There is no data to save!")
			Return False
		End If

		saveDlg.Filter = "PDF Files (*.pdf)|*.pdf"
		If DialogResult.OK <> saveDlg.ShowDialog(Me) Then
			Return False
		Else

			filename = saveDlg.FileName

			Dim hr As Integer = 0
			Dim pdf As Integer = 0
			hr = PXC_NewDocument(pdf, "Key", "Code")
			' A zero handle also counts as failure, even when hr reports success.
			If IS_DS_FAILED(hr) Or pdf = 0 Then
				ErrorBox(Me, "Can't create pdf object!")
				Return False
			End If

			PXC_SetDocumentInfoA(pdf, PXC_StdInfoField.InfoField_Author, "Example Software")
			PXC_SetDocumentInfoA(pdf, PXC_StdInfoField.InfoField_Title, "PDF-XChange 3.0 Examples")
			PXC_SetDocumentInfoA(pdf, PXC_StdInfoField.InfoField_Creator, "PDF-XChange 3.0")
			PXC_SetDocumentInfoA(pdf, PXC_StdInfoField.InfoField_Keywords, "PDF-XChange; Examples; 3.0; VB .NET")

			PXC_SetCompression(pdf, False, False, PXC_CompressionType.ComprType_C_Auto, 75, PXC_CompressionType.ComprType_C_Auto, PXC_CompressionType.ComprType_C_Auto)

			Dim XSize As Integer
			Dim YSize As Integer
			Dim PixelFormat As Imaging.PixelFormat
			Dim pPaletteBuf As IntPtr
			Dim PaletteSize As Integer
			Dim Stride As Integer
			Dim pBits As IntPtr
			Dim BitmapInfoHeader As BITMAPINFOHEADER

			' Initialize has already made the buffer top-down, so biHeight is negative here and
			' this call only reads layout values, with no second row flip.
			GetBitmapInfo(m_BitmapData, m_DataSize, XSize, YSize, PixelFormat, pPaletteBuf, PaletteSize, Stride, pBits, BitmapInfoHeader)

			Dim page As Integer = 0
			hr = PXC_AddPage(pdf, I2L(8.5), I2L(11), page)
			If IS_DS_FAILED(hr) Then
				ErrorBox(Me, "Can't create page object!")
				PXC_ReleaseDocument(pdf)
				Return False
			End If

			Dim hdc As Integer = GetDC(pictureBox.Handle.ToInt32)
			Dim memdc As Integer = CreateCompatibleDC(hdc)

			' 4 is CBM_INIT, so the bitmap is filled from the rows after the header and colour
			' table; 0 is DIB_RGB_COLORS. The header carries the negative height, so GDI reads the
			' rows top-down.
			Dim bm As Integer = CreateDIBitmap(hdc, Me.m_BitmapData, 4, Me.m_BitmapData + BitmapInfoHeader.biSize + PaletteSize, Me.m_BitmapData, 0)
			' Keeps the previous object so it can be selected back before bm is deleted.
			Dim oldBm As Integer = SelectObject(memdc, bm)
			Dim Image As Integer = 0
			hr = PXC_AddImageFromHBITMAP(pdf, New IntPtr(bm), pPaletteBuf, Image)
			If IS_DS_FAILED(hr) Then
				' The failure path frees the GDI objects in the same order as the success path,
				' then releases the document.
				SelectObject(memdc, oldBm)
				DeleteObject(bm)
				DeleteDC(memdc)
				ReleaseDC(pictureBox.Handle.ToInt32, hdc)

				ErrorBox(Me, "Can't add image!")
				PXC_ReleaseDocument(pdf)
				Return False
			End If

			Dim ImageWidth As Double = 0R
			Dim ImageHeight As Double = 0R
			hr = PXC_GetImageDimension(pdf, Image, ImageWidth, ImageHeight)
			' The image is placed at its own size at (0, ImageHeight); the status from the
			' dimension query is overwritten here.
			hr = PXC_PlaceImage(page, Image, 0, ImageHeight, ImageWidth, ImageHeight)

			hr = PXC_WriteDocumentA(pdf, filename)
			If IS_DS_FAILED(hr) Then ErrorBox(Me, "Can't write pdf file!")

			SelectObject(memdc, oldBm)
			DeleteObject(bm)
			DeleteDC(memdc)
			ReleaseDC(pictureBox.Handle.ToInt32, hdc)

			PXC_ReleaseDocument(pdf)

			' hr holds the write result at this point, so the return value says whether the file
			' was written.
			Return IS_DS_SUCCESSFUL(hr)
		End If
	End Function

	''' <summary>
	''' Reads a packed DIB (header, colour table, rows): size, pixel format, colour table and its
	''' size in bytes (with the BI_BITFIELDS masks), and the rows as a Bitmap takes them, top row
	''' first, so the page shows upright. A bottom-up DIB is turned top-down in place (rows
	''' reversed, height negated), because Mono's GDI+ cannot draw a bitmap with a negative stride.
	''' </summary>
	Private Sub GetBitmapInfo(ByVal pData As IntPtr, ByVal DataSize As Integer, ByRef width As Integer, ByRef height As Integer, _
		ByRef format As Imaging.PixelFormat, ByRef pPaletteBuf As IntPtr, ByRef PaletteSize As Integer, ByRef stride As Integer, _
		ByRef pBits As IntPtr, ByRef header As BITMAPINFOHEADER)
		header = CType(Marshal.PtrToStructure(pData, GetType(BITMAPINFOHEADER)), BITMAPINFOHEADER)
		width = header.biWidth
		height = Math.Abs(header.biHeight)
		Select Case header.biBitCount
			Case 1 : format = Imaging.PixelFormat.Format1bppIndexed
			Case 4 : format = Imaging.PixelFormat.Format4bppIndexed
			Case 8 : format = Imaging.PixelFormat.Format8bppIndexed
			Case 16 : format = Imaging.PixelFormat.Format16bppRgb555
			Case 24 : format = Imaging.PixelFormat.Format24bppRgb
			Case 32 : format = Imaging.PixelFormat.Format32bppRgb
			Case Else : Throw New ApplicationException("Unsupported bitmap: " & header.biBitCount.ToString() & " bits per pixel")
		End Select
		' An 8-bit DIB with biClrUsed 0 gets 256 entries, which is 1024 bytes; a 24-bit DIB with 0
		' gets no table. With BI_BITFIELDS, 12 bytes for the three masks are added.
		Dim colors As Integer = header.biClrUsed
		If colors = 0 And header.biBitCount <= 8 Then colors = 1 << header.biBitCount
		PaletteSize = colors * 4
		If header.biCompression = BI_BITFIELDS Then PaletteSize += 12
		pPaletteBuf = If(PaletteSize > 0, pData + header.biSize, IntPtr.Zero)
		' Rows are padded to 4 bytes: width 10 at 24 bits gives (240+31)\32 = 8, times 4 = 32
		' bytes.
		stride = ((width * header.biBitCount + 31) \ 32) * 4
		' Checks that header, table and rows fit in the buffer before any rows are read.
		If header.biSize + PaletteSize + stride * height > DataSize Then
			Throw New ApplicationException("The bitmap data is too short")
		End If
		pBits = pData + header.biSize + PaletteSize
		' Rows are copied out to a temporary array first, so row y can take source row height-1-y
		' without overwriting rows still to be read. Writing the negative height back at offset 8
		' (biHeight) makes later calls on this buffer skip the flip, so it runs only once.
		If header.biHeight > 0 Then
			Dim rows(stride * height - 1) As Byte
			Marshal.Copy(pBits, rows, 0, rows.Length)
			For y As Integer = 0 To height - 1
				Marshal.Copy(rows, (height - 1 - y) * stride, pBits + y * stride, stride)
			Next
			header.biHeight = -height
			Marshal.WriteInt32(pData, 8, header.biHeight)
		End If
	End Sub

End Class
