' Binds the native xcscan40 scanning library through Declare functions and wraps it for a WinForms
' demo. WIA_Def holds the imports, error codes and marshalled structures. WiaHelper owns one
' native object handle, checks that it is nonzero before every call, logs each result and turns
' failure codes into exceptions. During a transfer the native side calls the delegates WiaHelper
' keeps; they route through the shared WiaCallbackClass into the helper's DoSendScanerMsg.
' WiaScaner handles the helper's ScanerMsg event and opens an image window or updates a progress
' dialog. WiaScaner.Init must run first; until then every other WiaScaner operation shows an error
' box and returns.
Imports System.Runtime.InteropServices

Public Class WIA_Def
    ''' <summary>
    ''' Element count of every inline text buffer in WIA_Device_Information2.
    ''' </summary>
    Public Const WIA_CHARS_COUNT As Integer = 256

    ''' <summary>
    ''' Zero is the only return code TraceError treats as success.
    ''' </summary>
    Public Const WIA_OK As Integer = 0

    ' Error codes:
    Public Const WIA_ERR As Integer = -1
    ''' <summary>
    ''' The codes count down from WIA_ERR: -1 is generic, then -2, -3 and -4 for the three specific
    ''' failures, each mapped to its own log text in TraceError.
    ''' </summary>
    Public Const WIA_ERR_NO_DEV_MAN As Integer = (WIA_ERR - 1)
    Public Const WIA_ERR_NO_DEV_ITEM As Integer = (WIA_ERR - 2)
    Public Const WIA_ERR_INVALID_ARG As Integer = (WIA_ERR - 3)

#Region "Declares"

    ' Create WIA object
    Declare Function SXC_CreateWiaObject Lib "xcscan40" _
        (ByVal key As String, ByVal DevCode As String) As Integer

    ' Delete WIA object
    Declare Function SXC_DeleteWiaObject Lib "xcscan40" _
        (ByVal wiaObject As Integer) As Integer

    ' Initialize WIA
    Declare Function SXC_CreateWIAManager Lib "xcscan40" _
        (ByVal wiaObject As Integer) As Integer

    ' Device selection through UI
    Declare Function SXC_WIASelectDeviceGUI Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByVal hParentWnd As IntPtr) As Integer

    ' Select device by ID
    Declare Function SXC_WIASelectDeviceByID Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByVal DevID As String) As Integer

    ' Select device by ID
    Declare Function SXC_WIASelectDeviceByID2 Lib "xcscan40" _
        (ByVal wiaObject As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal DevID As String) As Integer


    ' Get devices count
    Declare Function SXC_WIAGetDeviceNumber Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef DevCount As Integer) As Integer

    ' Get some device info: 
    ' Vendor description, Device Name etc
    Declare Function SXC_WIAGetDeviceInfo Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef pInfo As WIA_Device_Information) As Integer
    Declare Function SXC_WIAGetDeviceInfo2 Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef pInfo As WIA_Device_Information2) As Integer

    ' Get Devices
    Declare Function SXC_WIAGetAllDevices Lib "xcscan40" _
        (ByVal wiaObject As Integer, <[In], Out> ByVal pInfo() As WIA_Device_Information, ByVal Count As Integer) As Integer
    Declare Function SXC_WIAGetAllDevices2 Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef pInfo As WIA_Device_Information2, ByVal Count As Integer) As Integer

    ' Set color mode: 
    '   - Black/white
    '   - Greyscale
    '   - Color
    Declare Function SXC_WIASetColorMode Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByVal mode As Integer) As Integer

    ' Perform transfer
    Delegate Sub Get_Data_Func(ByVal userData As Integer, ByVal pData As IntPtr, ByVal DataSize As Integer)
    Delegate Function Progress_Func(ByVal userData As Integer, ByVal PerCents As Single) As Integer
    Declare Function SXC_WIADoTransfer Lib "xcscan40" _
        (ByVal wiaObject As Integer, _
        ByVal pProc As Get_Data_Func, _
        ByVal userData As Integer, _
        ByVal MaxCount As Integer, _
        ByVal pProgress As Progress_Func, _
        ByVal progressUserData As Integer) _
        As Integer

    ' Perform scanning with UI
    ' same as with SXC_WIADoTransfer
    Declare Function SXC_WIADoTransferGUI Lib "xcscan40" _
        (ByVal wiaObject As Integer, _
        ByVal pProc As Get_Data_Func, _
        ByVal userData As Integer, _
        ByVal MaxCount As Integer, _
        ByVal pProgress As Progress_Func, _
        ByVal progressUserData As Integer) _
        As Integer

    ' Get minimal & maximal resolution
    Declare Function SXC_WIAGetMinMax_XRes Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef XRes_min As Integer, ByRef XRes_max As Integer) As Integer
    Declare Function SXC_WIAGetMinMax_YRes Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef YRes_min As Integer, ByRef YRes_max As Integer) As Integer

    ' Get/Set current resolution
    Declare Function SXC_WIAGetCurXYRes Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef XRes As Integer, ByRef YRes As Integer) As Integer
    Declare Function SXC_WIASetCurXYRes Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByVal XRes As Integer, ByVal YRes As Integer) As Integer

    ' Get Optical resolution
    Declare Function SXC_WIAGetOpticalXRes Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef XRes_max As Integer) As Integer
    Declare Function SXC_WIAGetOpticalYRes Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef YRes_max As Integer) As Integer

    ' Get the width and height parameters of scanning area.
    Declare Function SXC_WIAGetMaxWH Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef Width_max As Integer, ByRef Height_max As Integer) As Integer

    ' Get handling information
    Declare Function SXC_WIAGetHandlingInfo Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef pHandling As WIA_Handling_Information) As Integer

    ' Select handler
    Declare Function SXC_WIASelectHandler Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByVal mode As Integer) As Integer

    ' Set scan geometry
    Declare Function SXC_WIASetScanGeometry Lib "xcscan40" _
        (ByVal wiaObject As Integer, ByRef pGeometry As WIA_Scan_Geometry) _
        As Integer
#End Region

    ' Structure to store device information
    Structure WIA_Device_Information
        ''' <summary>
        ''' Each text field arrives as a pointer to a wide (UTF-16) string, which the marshaller
        ''' copies into a managed String.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPWStr)> Dim VendorDecsription As String
        <MarshalAs(UnmanagedType.LPWStr)> Dim DeviceDecsription As String
        Dim DeviceType As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Dim DeviceName As String
        <MarshalAs(UnmanagedType.LPWStr)> Dim DeviceID As String
        <MarshalAs(UnmanagedType.LPWStr)> Dim DriverVersion As String
        <MarshalAs(UnmanagedType.LPWStr)> Dim WIAVersion As String
    End Structure

    ' Structure to store device information
    Structure WIA_Device_Information2
        ''' <summary>
        ''' Unlike WIA_Device_Information, each text field here is an inline array of exactly
        ''' WIA_CHARS_COUNT (256) elements, so the structure has a fixed size and the native side
        ''' writes into buffers the marshaller allocates.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=WIA_CHARS_COUNT)> Dim VendorDecsription As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=WIA_CHARS_COUNT)> Dim DeviceDecsription As Char()
        Dim DeviceType As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=WIA_CHARS_COUNT)> Dim DeviceName As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=WIA_CHARS_COUNT)> Dim DeviceID As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=WIA_CHARS_COUNT)> Dim DriverVersion As Char()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=WIA_CHARS_COUNT)> Dim WIAVersion As Char()
    End Structure

    ' Structure to store handling information
    Structure WIA_Handling_Information
        Dim Capabilites As Integer
        Dim Status As Integer
        Dim Capacity As Integer
    End Structure

    ' Structure to store scanning geometry
    Structure WIA_Scan_Geometry
        ''' <summary>
        ''' A VB Structure is laid out sequentially by default, so this passes to
        ''' SXC_WIASetScanGeometry as six 32-bit integers in declaration order.
        ''' </summary>
        Dim XRes As Integer
        Dim YRes As Integer
        Dim XPos As Integer
        Dim YPos As Integer
        Dim Width As Integer
        Dim Height As Integer
    End Structure

End Class


''' <summary>
''' Bridges native callbacks to a helper instance. The delegates target these Shared methods, so the
''' helper is found through the shared field rather than through the delegate.
''' </summary>
Public Class WiaCallbackClass
    ''' <summary>
    ''' Overwritten by every WiaHelper construction. If two helpers exist, callbacks from either one
    ''' go to the one created last.
    ''' </summary>
    Private Shared m_wh As WiaHelper

    Shared Sub Init(ByVal wh As WiaHelper)
        m_wh = wh
    End Sub

    ''' <summary>
    ''' Called by the native transfer with a block of image data. A real block is forwarded as
    ''' Operation_ScanComplete together with its pointer and size; the progress value is zero.
    ''' </summary>
    Shared Sub CallbackFunc_GetData(ByVal userData As Integer, ByVal pData As IntPtr, ByVal DataSize As Integer)
        ' The empty Catch means an exception from logging or dispatch never propagates back into
        ' the native caller; the failure is dropped.
        Try
            m_wh.AddLog("Got data from scaner. DataSize is: " + DataSize.ToString())
            ' A zero size or a null pointer marks the end of the transfer. It is logged and no
            ' ScanComplete message is sent. VB's Or evaluates both sides here, which is harmless
            ' for these comparisons.
            If DataSize = 0 Or pData = IntPtr.Zero Then
                m_wh.AddLog("End of data transfer")
                Return
            End If
            m_wh.DoSendScanerMsg(ScanerCallbackManager.ScanerOperation.Operation_ScanComplete, userData, 0.0F, pData, DataSize)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Forwards the progress value as Operation_Progress with no data pointer (IntPtr.Zero, size
    ''' 0).
    ''' </summary>
    Shared Function CallbackFunc_Progress(ByVal userData As Integer, ByVal PerCents As Single) As Integer
        Try
            m_wh.DoSendScanerMsg(ScanerCallbackManager.ScanerOperation.Operation_Progress, userData, PerCents, IntPtr.Zero, 0)
        Catch ex As Exception

        End Try
        ' Returns 0 whether or not forwarding succeeded.
        Return 0
    End Function


End Class


' Class to do routine work with WIA
Public Class WiaHelper
    Inherits ScanerCallbackManager
    Implements IDisposable

    ''' <summary>
    ''' Handle returned by SXC_CreateWiaObject. A value of 0 means no native object, and every
    ''' device operation then throws EmptyWIAObjectException.
    ''' </summary>
    Private m_object As Integer

    ''' <summary>
    ''' Stays Nothing when the one-argument constructor is used, as does m_Parent.
    ''' </summary>
    Private m_log As TextBox
    Private m_Parent As Form
    Private m_Caller As Caller

    ''' <summary>
    ''' Keeping the delegates in fields keeps them reachable for the helper's lifetime. A delegate
    ''' marshalled as a function pointer must stay alive while native code can call it, or the
    ''' garbage collector may reclaim it mid-transfer.
    ''' </summary>
    Private m_GetDataProc As WIA_Def.Get_Data_Func
    Private m_ProgressProc As WIA_Def.Progress_Func

    ''' <summary>
    ''' Order matters: this helper is registered with WiaCallbackClass and both delegates exist
    ''' before the native object can be created, so a later transfer always has valid callbacks and
    ''' a target.
    ''' </summary>
    Public Sub InitWiaHelper(ByVal bInit As Boolean)
        m_Caller = New Caller(False)
        WiaCallbackClass.Init(Me)
        m_GetDataProc = AddressOf WiaCallbackClass.CallbackFunc_GetData
        m_ProgressProc = AddressOf WiaCallbackClass.CallbackFunc_Progress

        If bInit Then
            ' Object creation is run through m_Caller with the parent form rather than called
            ' directly.
            m_Caller.CallDemoFunc(m_Parent, AddressOf CreateWiaObject)
        End If
    End Sub

    ''' <summary>
    ''' Leaves the parent form and log box unset.
    ''' </summary>
    Public Sub New(ByVal bInit As Boolean)
        InitWiaHelper(bInit)
    End Sub

    Sub New(ByVal bInit As Boolean, ByVal parent As Form, ByVal logWnd As TextBox)
        m_log = logWnd
        m_Parent = parent
        InitWiaHelper(bInit)
    End Sub


    ''' <summary>
    ''' Releases the native object if one is held; GC.SuppressFinalize follows because cleanup is
    ''' done.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_object <> 0 Then
            DeleteWiaObject()
        End If
        m_object = 0
        GC.SuppressFinalize(Me) 
    End Sub


    ' Write message into log
    Public Sub AddLog(ByVal s As String)
        AppendToTextBox(m_log, s)
    End Sub

    ' Create WIA object
    Public Sub CreateWiaObject()
        ' ---------------- Examples. Do not use! -------------------- '
        Dim unlockKey As String = "Enter here real unlock key"
        Dim DevCode As String = "Enter here real dev code"

        ' --------------------- Do something --------------------------- '
        AddLog("Trying to create WIA object:")
        ' A zero result means creation failed; the log gets ERROR and a CommonException is thrown.
        m_object = WIA_Def.SXC_CreateWiaObject(unlockKey, DevCode)
        DebugLog.WriteLine("SXC_CreateWiaObject", m_object, False)

        If m_object = 0 Then
            AddLog("ERROR")
            Throw New CommonException("SXC_CreateWiaObject", "Can't create WIA object")
        End If

        AddLog("SUCCESS")

        AddLog("Initializing WIA library...")
        Dim ret As Integer
        ' The manager is initialized only after the object exists, because it needs the handle.
        ret = WIA_Def.SXC_CreateWIAManager(m_object)
        DebugLog.WriteLine("SXC_CreateWiaManager", m_object, False)
        If Not TraceError(ret) Then
            ' The object is deleted before throwing, so a failed initialization leaves m_object at
            ' 0 instead of a half-initialized handle.
            DeleteWiaObject()
            Throw New CommonException("SXC_CreateWiaManager", "Can't initialize WIA object")
        End If


    End Sub

    ' Destroy WIA object
    Public Sub DeleteWiaObject()
        ' A second call does nothing, because m_object is reset to 0 after the first deletion.
        If m_object <> 0 Then
            Dim ret As Integer
            ret = WIA_Def.SXC_DeleteWiaObject(m_object)
            DebugLog.WriteLine("SXC_DeleteWiaObject", ret, False)
            m_object = 0
        End If
    End Sub

    ' Select device using UI
    Public Sub SelectDeviceUI()
        ' Check object
        If m_object = 0 Then
            ' Every device operation follows the same steps: throw when no object exists, log the
            ' step, call the native function, trace the code, and throw CommonException when it is
            ' nonzero.
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Selecting device UI...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIASelectDeviceGUI(m_object, m_Parent.Handle)
        DebugLog.WriteLine("SXC_WIASelectDeviceGUI", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIASelectDeviceGUI", "Can't select device using UI")
        End If
    End Sub

    ' Select device by ID
    Public Sub SelectDeviceByID(ByVal DevID As String)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Selecting device by ID...")
        Dim ret As Integer
        ' Uses the ByID2 import, which marshals the ID explicitly as a null-terminated ANSI string
        ' (LPStr).
        ret = WIA_Def.SXC_WIASelectDeviceByID2(m_object, DevID)
        DebugLog.WriteLine("SXC_WIASelectDeviceByID2", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIASelectDeviceByID2", "Can't select device by ID")
        End If
    End Sub

    ' Get devices number
    Public Sub GetDevicesNumber(ByRef DevNum As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting Devices number...")
        Dim ret As Integer
        ' The count is written straight into the caller's ByRef DevNum.
        ret = WIA_Def.SXC_WIAGetDeviceNumber(m_object, DevNum)
        DebugLog.WriteLine("SXC_WIAGetDeviceNumber", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetDeviceNumber", "Can't retrieve devices count")
        End If

    End Sub

    ' Get device information
    Public Sub GetDeviceInfo(ByRef pInfo As WIA_Def.WIA_Device_Information)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting Device information...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIAGetDeviceInfo(m_object, pInfo)
        DebugLog.WriteLine("SXC_WIAGetDeviceInfo", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetDeviceInfo", "Can't retrieve device information")
        End If
    End Sub

    ' Get All Devices information
    Public Sub GetAllDevices(ByVal DevNum As Integer, ByRef pInfo As WIA_Def.WIA_Device_Information())
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting all devices...")
        Dim ret As Integer
        ' VB array bounds are inclusive, so arr(DevNum) holds DevNum + 1 elements. For example,
        ' DevNum 2 gives indices 0 to 2.
        Dim arr(DevNum) As WIA_Def.WIA_Device_Information
        ' The whole array goes to the native side, which fills DevNum elements.
        ret = WIA_Def.SXC_WIAGetAllDevices(m_object, arr, DevNum)
        DebugLog.WriteLine("SXC_GetSourcesInfo", ret)
        ' Assigned before the error check, so the caller's variable receives the array even when
        ' the exception below is thrown.
        pInfo = arr
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetAllDevices", "Can't retrieve devices")
        End If
    End Sub

    ' Set color mode
    Public Sub SetColorMode(ByVal mode As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Setting color mode...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIASetColorMode(m_object, mode)
        DebugLog.WriteLine("SXC_WIASetColorMode", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIASetColorMode", "Can't set color mode")
        End If
    End Sub

    ' Do scan
    Public Sub Scan()
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Scanning...")
        Dim ret As Integer
        ' Passes 0 as both user-data values and 1 as MaxCount, together with the delegate fields.
        ' Data and progress arrive through WiaCallbackClass while this call runs.
        ret = WIA_Def.SXC_WIADoTransfer( _
            m_object, m_GetDataProc, 0, 1, m_ProgressProc, 0)
        DebugLog.WriteLine("SXC_WIADoTransfer", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIADoTransfer", "Can't do transfer")
        End If
    End Sub

    ' Do scan
    Public Sub ScanUI()
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Scanning...")
        Dim ret As Integer
        ' Same arguments as Scan, but uses the import that performs the transfer through the
        ' library's UI.
        ret = WIA_Def.SXC_WIADoTransferGUI( _
            m_object, m_GetDataProc, 0, 1, m_ProgressProc, 0)
        DebugLog.WriteLine("SXC_WIADoTransferGUI", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIADoTransferGUI", "Can't do transfer")
        End If
    End Sub

    ' Do scan
    Public Sub Scan(ByVal bUI As Boolean)
        ' True selects the UI transfer; False selects the plain transfer.
        If bUI Then
            ScanUI()
        Else
            Scan()
        End If
    End Sub

    ' Get minimal & maximal X resolution
    Public Sub GetMinMax_XRes(ByRef minVal As Integer, ByRef maxVal As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting minimal & maximal X resolution...")
        Dim ret As Integer
        ' Both limits are written into the caller's ByRef variables.
        ret = WIA_Def.SXC_WIAGetMinMax_XRes(m_object, minVal, maxVal)
        DebugLog.WriteLine("SXC_WIAGetMinMax_XRes", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetMinMax_XRes", "Can't retrieve max & min X resolution")
        End If
    End Sub

    ' Get minimal & maximal Y resolution
    Public Sub GetMinMax_YRes(ByRef minVal As Integer, ByRef maxVal As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting minimal & maximal Y resolution...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIAGetMinMax_YRes(m_object, minVal, maxVal)
        DebugLog.WriteLine("SXC_WIAGetMinMax_YRes", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetMinMax_YRes", "Can't retrieve max & min Y resolution")
        End If
    End Sub

    ' Get current X & Y resolution
    Public Sub GetCurXYRes(ByRef xRes As Integer, ByRef yRes As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting current X & Y resolution...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIAGetCurXYRes(m_object, xRes, yRes)
        DebugLog.WriteLine("SXC_WIAGetCurXYRes", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetCurXYRes", "Can't retrieve current X & Y resolution")
        End If
    End Sub


    ' Set current X & Y resolution
    Public Sub SetCurXYRes(ByVal xRes As Integer, ByVal yRes As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Setting current X & Y resolution...")
        Dim ret As Integer
        ' Sets both axes in one call; which values are allowed is decided by the native side.
        ret = WIA_Def.SXC_WIASetCurXYRes(m_object, xRes, yRes)
        DebugLog.WriteLine("SXC_WIASetCurXYRes", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIASetCurXYRes", "Can't set current X & Y resolution")
        End If
    End Sub

    ' Get optical X resolution
    Public Sub GetOpticalXRes(ByRef val As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting optical X resolution...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIAGetOpticalXRes(m_object, val)
        DebugLog.WriteLine("SXC_WIAGetOpticalXRes", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetOpticalXRes", "Can't retrieve optical X resolution")
        End If
    End Sub


    ' Get optical Y resolution
    Public Sub GetOpticalYRes(ByRef val As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting optical Y resolution...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIAGetOpticalYRes(m_object, val)
        DebugLog.WriteLine("SXC_WIAGetOpticalYRes", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetOpticalYRes", "Can't retrieve optical Y resolution")
        End If
    End Sub


    ' Get the width and height parameters of scanning area.
    Public Sub GetMaxWH(ByRef w As Integer, ByRef h As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting maximal width & height...")
        Dim ret As Integer
        ' Width and height are written into the caller's ByRef variables.
        ret = WIA_Def.SXC_WIAGetMaxWH(m_object, w, h)
        DebugLog.WriteLine("SXC_WIAGetMaxWH", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetMaxWH", "Can't retrieve width & height")
        End If
    End Sub

    ' Get handling information
    Public Sub GetHandlingInfo(ByRef pHandling As WIA_Def.WIA_Handling_Information)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Getting handling information...")
        Dim ret As Integer
        ' The native side fills the caller's structure in place through ByRef.
        ret = WIA_Def.SXC_WIAGetHandlingInfo(m_object, pHandling)
        DebugLog.WriteLine("SXC_WIAGetHandlingInfo", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIAGetHandlingInfo", "Can't retrieve handling information")
        End If
    End Sub

    ' Select handler
    Public Sub SelectHandler(ByVal mode As Integer)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Selecting handler...")
        Dim ret As Integer
        ret = WIA_Def.SXC_WIASelectHandler(m_object, mode)
        DebugLog.WriteLine("SXC_WIASelectHandler", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIASelectHandler", "Can't selecting handler")
        End If
    End Sub

    ' Set scan geometry
    Public Sub SetScanGeometry(ByRef pScanGeom As WIA_Def.WIA_Scan_Geometry)
        ' Check object
        If m_object = 0 Then
            Throw New EmptyWIAObjectException()
        End If

        AddLog("Setting scanning geometry...")
        Dim ret As Integer
        ' The geometry goes to the native side by reference, so the caller's structure is what
        ' gets read.
        ret = WIA_Def.SXC_WIASetScanGeometry(m_object, pScanGeom)
        DebugLog.WriteLine("SXC_WIASetScanGeometry", ret, False)
        If Not TraceError(ret) Then
            Throw New CommonException("SXC_WIASetScanGeometry", "Can't setting scanning geometry")
        End If
    End Sub

    ' Write error into log
    Public Function TraceError(ByVal hr As Integer) As Boolean
        ' Returns True only for WIA_OK. Any other code is logged and returns False, and each
        ' calling method turns False into an exception.
        If hr = WIA_Def.WIA_OK Then
            AddLog("  >>> Operation Successful")
            Return True
        End If
        Dim msg As String = ""
        ' A nonzero code outside these four cases leaves msg empty, so an empty line is logged and
        ' False is still returned.
        Select Case hr
            Case WIA_Def.WIA_ERR
                msg = "WIA: Unknown Error"
            Case WIA_Def.WIA_ERR_NO_DEV_MAN
                msg = "WIA: Invalid Device Name"
            Case WIA_Def.WIA_ERR_NO_DEV_ITEM
                msg = "WIA: Invalid Device Item"
            Case WIA_Def.WIA_ERR_INVALID_ARG
                msg = "WIA: Invalid Argument"
        End Select
        AddLog(msg)
        Return False
    End Function
End Class

''' <summary>
''' UI-level front end that owns the WiaHelper's lifetime, guards every action on its existence, and
''' reacts to scan messages by opening image windows and driving a progress dialog.
''' </summary>
Public Class WiaScaner
    Implements IDisposable

    Private m_helper As WiaHelper
    Private m_parent As Form
    Private m_Caller As Caller
    Private m_log As TextBox
    ''' <summary>
    ''' True while the progress dialog is shown for the current scan; cleared when progress reaches
    ''' the hide threshold.
    ''' </summary>
    Private m_IsProgressActive As Boolean
    ''' <summary>
    ''' Created on first progress and reused for later scans; it is hidden, never closed.
    ''' </summary>
    Private m_ProgressForm As frmProgress


    Sub New(ByVal logWnd As TextBox, ByVal parent As Form)
        m_Caller = New Caller(False)
        m_parent = parent
        m_log = logWnd
        m_IsProgressActive = False
    End Sub


    ''' <summary>
    ''' Disposing the helper deletes its native object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_helper Is Nothing Then
            m_helper.Dispose()
        End If
        GC.SuppressFinalize(Me)
    End Sub

    ' Show error if need
    Private Function ShowErrIfNeed() As Boolean
        ' Returns True after showing an error box when Init has not run or Uninit has cleared the
        ' helper. Callers then return without acting.
        If m_helper Is Nothing Then
            ErrorBox(m_parent, "You must create WIA object before using")
            Return True
        End If
        Return False
    End Function


    ' Init WIA: create object
    Sub Init()
        ' Replaces any existing helper, deleting its native object first. If the new constructor
        ' throws, m_helper still refers to the disposed helper, whose operations then raise
        ' EmptyWIAObjectException.
        If Not m_helper Is Nothing Then m_helper.Dispose()
        m_helper = New WiaHelper(True, m_parent, m_log)
        ' Every scan message from the new helper reaches OnScan through this handler.
        AddHandler m_helper.ScanerMsg, AddressOf OnScan
    End Sub

    ' Delete WIA object
    Sub Uninit()
        If ShowErrIfNeed() Then
            Return
        End If
        m_helper.Dispose()
        ' Cleared so ShowErrIfNeed blocks further use until Init runs again.
        m_helper = Nothing
    End Sub

    ' Select device using the library's UI
    Sub SelectDataSourceUI()
        If ShowErrIfNeed() Then
            Return
        End If
        m_helper.SelectDeviceUI()
    End Sub

    ' Select device by ID
    Sub SelectDataSourceByID()
        If ShowErrIfNeed() Then
            Return
        End If
        Try
            Dim f As frmWiaSelDev
            ' The selection dialog receives the helper itself and is shown modally, owned by the
            ' parent form.
            f = New frmWiaSelDev(m_helper)
            f.ShowDialog(m_parent)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ' Do Scan with UI
    Sub ScanUI()
        If ShowErrIfNeed() Then
            Return
        End If
        Try
            ' Exceptions from the helper, such as CommonException, reach the caller.
            m_helper.Scan(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ' Do Scan without UI
    Sub Scan()
        If ShowErrIfNeed() Then
            Return
        End If
        Try
            m_helper.Scan(False)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Show Scan form
    Sub ShowScanForm(ByVal userdata As Integer, ByVal data As IntPtr, ByVal DataSize As Integer)
        ' Each ScanComplete message opens a new child window. Assigning MdiParent requires
        ' m_parent to be an MDI container form.
        Dim f As frmChild
        f = New frmChild()
        f.MdiParent = m_parent
        ' The window receives the raw pointer and byte size exactly as the callback delivered
        ' them.
        f.Initialize(userdata, data, DataSize)
        f.Show()
    End Sub

    ' Show scan progress (using Progress dialog)
    Sub ShowScanProgress(ByVal PerCents As Single)
        ' The first progress message of a scan shows the dialog; later ones only update it.
        If Not m_IsProgressActive Then
            m_IsProgressActive = True
            If m_ProgressForm Is Nothing Then
                m_ProgressForm = New frmProgress()
            End If
            m_ProgressForm.Show()
        End If

        ' The value is treated as a fraction and scaled to a percentage: 0.42 becomes 42.
        PerCents = PerCents * 100
        DebugLog.WriteLine(PerCents.ToString)
        m_ProgressForm.SetVal(PerCents)
        ' At 99 or above the dialog hides and the flag resets, so the next scan shows it again.
        ' For example, 0.995 becomes 99.5 and hides it.
        If PerCents >= 99.0 Then
            m_IsProgressActive = False
            m_ProgressForm.Hide()
        End If
    End Sub


    ' --------------------------------------
    ' Scanner message
    ' --------------------------------------
    Protected Sub OnScan(ByVal sender As Object, ByVal e As ScanerCallbackManager.ScanerCallbackEventArgs)
        ' Operation codes other than ScanComplete and Progress are ignored.
        Select Case e.op_code
            Case ScanerCallbackManager.ScanerOperation.Operation_ScanComplete
                ShowScanForm(e.userdata, e.data, e.datasize)
            Case ScanerCallbackManager.ScanerOperation.Operation_Progress
                ShowScanProgress(e.percents)
        End Select
    End Sub


End Class
