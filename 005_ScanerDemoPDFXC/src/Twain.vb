Imports System.Runtime.InteropServices

''' <summary>
''' The TWAIN entry points of the xcscan40 scanning library, the capability numbers of the TWAIN
''' specification they take, and the frame of the scan area. Every call returns 0 or a negative
''' error code.
''' </summary>
Public Class Twain_Def

    ''' <summary>
    ''' TW_OK is the only result Check accepts as success. Every other value makes TwainHelper log
    ''' the code and throw, and that includes a positive one.
    ''' </summary>
    Public Const TW_OK As Integer = 0
    Public Const TW_ERR As Integer = -1
    Public Const TW_ERR_NO_SOURCE As Integer = -2
    Public Const TW_ERR_NOT_SUPPORTED As Integer = -3
    Public Const TW_ERR_BAD_VALUE As Integer = -4

    ''' <summary>
    ''' Capability numbers go unchanged into the cap argument of SXC_TwainGetCapEnum,
    ''' SXC_TwainGetCapRange or SXC_TwainSetCap. TwainHelper decides which of the three a capability
    ''' is read through.
    ''' </summary>
    Public Const CAP_FEEDERENABLED As Integer = &H1002
    Public Const ICAP_PIXELTYPE As Integer = &H101
    Public Const ICAP_UNITS As Integer = &H102
    Public Const ICAP_BRIGHTNESS As Integer = &H1101
    Public Const ICAP_CONTRAST As Integer = &H1103
    Public Const ICAP_PHYSICALWIDTH As Integer = &H1111
    Public Const ICAP_PHYSICALHEIGHT As Integer = &H1112
    Public Const ICAP_XRESOLUTION As Integer = &H1118
    Public Const ICAP_YRESOLUTION As Integer = &H1119
    Public Const ICAP_BITDEPTH As Integer = &H112B
    Public Const ICAP_XNATIVERESOLUTION As Integer = &H1146
    Public Const ICAP_YNATIVERESOLUTION As Integer = &H1147

    ''' <summary>The scan area, in inches.</summary>
    Public Structure twFrame
        ''' <summary>
        ''' The fields are declared Left, Top, Right, Bottom. The structure is passed by reference
        ''' to the layout calls, so this order is the memory layout the library reads and writes,
        ''' and it must not be changed.
        ''' </summary>
        Public Left As Single
        Public Top As Single
        Public Right As Single
        Public Bottom As Single
    End Structure

    ''' <summary>
    ''' Its result is the object handle rather than a status. TwainHelper treats 0 as failure.
    ''' </summary>
    Declare Function SXC_CreateTwainObject Lib "xcscan40" (ByVal key As String, ByVal DevCode As String) As Integer
    Declare Function SXC_DeleteTwainObject Lib "xcscan40" (ByVal twainObject As Integer) As Integer
    Declare Function SXC_TwainSelectDefaultSource Lib "xcscan40" (ByVal twainObject As Integer) As Integer
    Declare Function SXC_TwainSelectSourceGUI Lib "xcscan40" (ByVal twainObject As Integer, ByVal hParentWnd As IntPtr) As Integer
    ''' <summary>
    ''' Count comes back by reference. GetSourcesNumber returns it only after Check has passed.
    ''' </summary>
    Declare Function SXC_TwainGetSourcesNumber Lib "xcscan40" (ByVal twainObject As Integer, ByRef Count As Integer) As Integer
    ''' <summary>
    ''' The library writes the name into the builder. GetSourceNames passes the builder's own
    ''' Capacity as maxlen.
    ''' </summary>
    Declare Function SXC_TwainGetSourceName Lib "xcscan40" (ByVal twainObject As Integer, ByVal index As Integer, _
        ByVal name As System.Text.StringBuilder, ByVal maxlen As Integer) As Integer
    ''' <summary>
    ''' LPStr marshals the name as an ANSI string.
    ''' </summary>
    Declare Function SXC_TwainSelectSourceByName Lib "xcscan40" (ByVal twainObject As Integer, _
        <MarshalAs(UnmanagedType.LPStr)> ByVal name As String) As Integer
    Declare Function SXC_TwainOpenSource Lib "xcscan40" (ByVal twainObject As Integer) As Integer
    Declare Function SXC_TwainCloseSource Lib "xcscan40" (ByVal twainObject As Integer) As Integer
    ''' <summary>
    ''' The three flags come back as Integers. GetStatus turns any nonzero value into True.
    ''' </summary>
    Declare Function SXC_TwainGetStatus Lib "xcscan40" (ByVal twainObject As Integer, ByRef IsOpen As Integer, _
        ByRef IsSelected As Integer, ByRef IsEnabled As Integer) As Integer
    ''' <summary>The same callbacks as a WIA transfer, called before this returns.</summary>
    Declare Function SXC_TwainDoTransfer Lib "xcscan40" (ByVal twainObject As Integer, ByVal pProc As WIA_Def.Get_Data_Func, _
        ByVal userData As Integer, ByVal MaxCount As Integer, ByVal pProgress As WIA_Def.Progress_Func, ByVal progressUserData As Integer) As Integer
    ''' <summary>
    ''' It takes the same callbacks and arguments as SXC_TwainDoTransfer. TwainHelper.Scan(True)
    ''' chooses this one.
    ''' </summary>
    Declare Function SXC_TwainDoTransferGUI Lib "xcscan40" (ByVal twainObject As Integer, ByVal pProc As WIA_Def.Get_Data_Func, _
        ByVal userData As Integer, ByVal MaxCount As Integer, ByVal pProgress As WIA_Def.Progress_Func, ByVal progressUserData As Integer) As Integer
    ''' <summary>
    ''' A capability with a list of values: bit i of mask says value i is supported; the values
    ''' are the TWAIN units and pixel types, and for the bit depth 1, 2, 4, 8, 16, 24, 32.
    ''' </summary>
    Declare Function SXC_TwainGetCapEnum Lib "xcscan40" (ByVal twainObject As Integer, ByVal cap As Integer, _
        ByRef mask As Integer, ByRef current As Integer, ByRef def As Integer) As Integer
    ''' <summary>
    ''' These are the outputs for a capability with a continuous range. GetCurrent and the
    ''' resolution, brightness and contrast getters all read through it.
    ''' </summary>
    Declare Function SXC_TwainGetCapRange Lib "xcscan40" (ByVal twainObject As Integer, ByVal cap As Integer, _
        ByRef min As Single, ByRef max As Single, ByRef stp As Single, ByRef def As Single, ByRef current As Single) As Integer
    ''' <summary>Sets a value of a range, or the index of a listed value.</summary>
    Declare Function SXC_TwainSetCap Lib "xcscan40" (ByVal twainObject As Integer, ByVal cap As Integer, ByVal value As Single) As Integer
    Declare Function SXC_TwainGetLayout Lib "xcscan40" (ByVal twainObject As Integer, ByRef frame As twFrame) As Integer
    ''' <summary>
    ''' frame goes by reference in both directions. SetImLayout passes its own by-value copy, so the
    ''' caller's structure stays untouched.
    ''' </summary>
    Declare Function SXC_TwainSetLayout Lib "xcscan40" (ByVal twainObject As Integer, ByRef frame As twFrame) As Integer

End Class

' Class to do routine work with TWAIN
Public Class TwainHelper
    Inherits ScanerCallbackManager
    Implements IDisposable

    ''' <summary>Native object handle, where 0 means none.</summary>
    Private m_object As Integer
    Private m_log As TextBox
    Private m_Parent As Form
    ''' <summary>
    ''' The two delegates are built once in the constructor and kept in fields for the helper's
    ''' life. Every transfer passes the same instances, and they stay reachable while native code
    ''' may call them.
    ''' </summary>
    Private m_GetDataProc As WIA_Def.Get_Data_Func
    Private m_ProgressProc As WIA_Def.Progress_Func

    ''' <summary>
    ''' Creates the native object. Pages and progress arrive through the callbacks WIA uses,
    ''' which are pointed at this helper.
    ''' </summary>
    Sub New(ByVal parent As Form, ByVal logWnd As TextBox)
        m_Parent = parent
        m_log = logWnd
        ' Both callbacks must be in place before any transfer. Scan passes these fields, not fresh
        ' delegates.
        m_GetDataProc = AddressOf OnData
        m_ProgressProc = AddressOf OnProgress
        AddLog("Trying to create TWAIN object:")
        m_object = Twain_Def.SXC_CreateTwainObject("Enter here real unlock key", "Enter here real dev code")
        ' A zero handle means creation failed. The constructor then throws, so a helper never
        ' exists with m_object 0 until Dispose clears it.
        If m_object = 0 Then
            AddLog("ERROR")
            Throw New CommonException("SXC_CreateTwainObject", "Can't create TWAIN object")
        End If
        AddLog("SUCCESS")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Once m_object is 0 the native delete is skipped, so a second Dispose does nothing. If
        ' the delete fails, Check throws before the field is cleared, and the handle is kept.
        If m_object <> 0 Then
            Check(Twain_Def.SXC_DeleteTwainObject(m_object), "SXC_DeleteTwainObject", "Can't delete TWAIN object")
        End If
        m_object = 0
        GC.SuppressFinalize(Me)
    End Sub

    ' Write message into log
    Public Sub AddLog(ByVal s As String)
        AppendToTextBox(m_log, s)
    End Sub

    ''' <summary>Logs the result of a call and throws when it failed.</summary>
    Private Sub Check(ByVal ret As Integer, ByVal func As String, ByVal message As String)
        ' Every result goes to DebugLog.WriteLine before it is tested, success or not.
        DebugLog.WriteLine(func, ret)
        ' For example, TW_ERR_NO_SOURCE (-2) from SelectDefaultSource logs "TWAIN: Can't select
        ' default source (-2)". It then throws CommonException naming
        ' SXC_TwainSelectDefaultSource.
        If ret = Twain_Def.TW_OK Then
            AddLog("  >>> Operation Successful")
            Return
        End If
        AddLog("TWAIN: " & message & " (" & ret.ToString() & ")")
        Throw New CommonException(func, message)
    End Sub

    ''' <summary>
    ''' userData is the value Scan passed to the transfer, which is always 0 here.
    ''' </summary>
    Private Sub OnData(ByVal userData As Integer, ByVal pData As IntPtr, ByVal DataSize As Integer)
        AddLog("Got data from scaner. DataSize is: " + DataSize.ToString())
        ' A zero size or a null pointer marks the end of the transfer, and no event is raised for
        ' it. Or evaluates both tests, which is harmless since neither has side effects.
        If DataSize = 0 Or pData = IntPtr.Zero Then
            AddLog("End of data transfer")
            Return
        End If
        ' Pages are raised with percents 0. Handlers must tell pages from progress by op_code, not
        ' by percents.
        DoSendScanerMsg(ScanerOperation.Operation_ScanComplete, userData, 0.0F, pData, DataSize)
    End Sub

    ''' <summary>
    ''' It raises a progress event with no data. It returns 0 to the library on every call, whatever
    ''' the handlers did.
    ''' </summary>
    Private Function OnProgress(ByVal userData As Integer, ByVal PerCents As Single) As Integer
        DoSendScanerMsg(ScanerOperation.Operation_Progress, userData, PerCents, IntPtr.Zero, 0)
        Return 0
    End Function

    Public Sub SelectDefaultSource()
        AddLog("Selecting default source...")
        Check(Twain_Def.SXC_TwainSelectDefaultSource(m_object), "SXC_TwainSelectDefaultSource", "Can't select default source")
    End Sub

    Public Sub SelectSourceUI()
        AddLog("Selecting source via UI...")
        ' The parent form's window handle is passed as hParentWnd for the library's source
        ' selection window.
        Check(Twain_Def.SXC_TwainSelectSourceGUI(m_object, m_Parent.Handle), "SXC_TwainSelectSourceGUI", "Can't select source using UI")
    End Sub

    Public Function GetSourcesNumber() As Integer
        Dim count As Integer
        Check(Twain_Def.SXC_TwainGetSourcesNumber(m_object, count), "SXC_TwainGetSourcesNumber", "Can't retrieve sources count")
        Return count
    End Function

    Public Function GetSourceNames() As String()
        ' The upper bound is count - 1. A count of 3 gives slots 0 to 2, and a count of 0 gives an
        ' empty array with no name calls at all.
        Dim names(GetSourcesNumber() - 1) As String
        For i As Integer = 0 To names.Length - 1
            ' Each source gets a fresh 256-character builder, so one name cannot leave text behind
            ' in the next.
            Dim name As New System.Text.StringBuilder(256)
            Check(Twain_Def.SXC_TwainGetSourceName(m_object, i, name, name.Capacity), "SXC_TwainGetSourceName", "Can't retrieve source name")
            names(i) = name.ToString()
        Next
        Return names
    End Function

    Public Sub SelectSourceByName(ByVal name As String)
        AddLog("Selecting source " & name & "...")
        Check(Twain_Def.SXC_TwainSelectSourceByName(m_object, name), "SXC_TwainSelectSourceByName", "Can't select source by name")
    End Sub

    Public Sub OpenSource()
        AddLog("Opening source...")
        Check(Twain_Def.SXC_TwainOpenSource(m_object), "SXC_TwainOpenSource", "Can't open source")
    End Sub

    Public Sub CloseSource()
        AddLog("Closing source...")
        Check(Twain_Def.SXC_TwainCloseSource(m_object), "SXC_TwainCloseSource", "Can't close source")
    End Sub

    Public Sub GetStatus(ByRef isOpen As Boolean, ByRef isSelected As Boolean, ByRef isEnabled As Boolean)
        Dim o, s, e As Integer
        Check(Twain_Def.SXC_TwainGetStatus(m_object, o, s, e), "SXC_TwainGetStatus", "Can't retrieve status")
        ' Any nonzero Integer from the library becomes True; 0 becomes False.
        isOpen = o <> 0
        isSelected = s <> 0
        isEnabled = e <> 0
    End Sub

    ' Do scan, synchronously: pages and progress arrive before this returns
    Public Sub Scan(ByVal bUI As Boolean)
        AddLog("Scanning...")
        If bUI Then
            ' Both branches pass userData 0, MaxCount 1 and progressUserData 0. Every ScanerMsg
            ' from a TWAIN scan therefore carries userdata 0.
            Check(Twain_Def.SXC_TwainDoTransferGUI(m_object, m_GetDataProc, 0, 1, m_ProgressProc, 0), "SXC_TwainDoTransferGUI", "Can't do transfer")
        Else
            Check(Twain_Def.SXC_TwainDoTransfer(m_object, m_GetDataProc, 0, 1, m_ProgressProc, 0), "SXC_TwainDoTransfer", "Can't do transfer")
        End If
    End Sub

#Region "Capabilities"

    ''' <summary>A listed capability as flags: caps has bit i for value i, current and default are 1 shifted by theirs.</summary>
    Private Sub GetEnum(ByVal cap As Integer, ByRef caps As Integer, ByRef current As Integer, ByRef def As Integer)
        Dim c, d As Integer
        ' caps receives the library's mask unchanged. Only the current and default indices are
        ' converted below.
        Check(Twain_Def.SXC_TwainGetCapEnum(m_object, cap, caps, c, d), "SXC_TwainGetCapEnum", "Capability not supported")
        ' This turns a listed index into the one-bit flag that matches the mask's bit. Index 2
        ' gives 4 and index 0 gives 1; IndexOf reverses it when the flag is set back.
        current = 1 << c
        def = 1 << d
    End Sub

    Private Sub GetRange(ByVal cap As Integer, ByRef min As Single, ByRef max As Single, ByRef stp As Single, ByRef def As Single, ByRef current As Single)
        Check(Twain_Def.SXC_TwainGetCapRange(m_object, cap, min, max, stp, def, current), "SXC_TwainGetCapRange", "Capability not supported")
    End Sub

    Private Function GetCurrent(ByVal cap As Integer) As Single
        Dim min, max, stp, def, current As Single
        ' Only current is kept, and the other outputs are dropped. A capability whose range cannot
        ' be read still throws here through GetRange.
        GetRange(cap, min, max, stp, def, current)
        Return current
    End Function

    Private Sub SetCap(ByVal cap As Integer, ByVal value As Single)
        Check(Twain_Def.SXC_TwainSetCap(m_object, cap, value), "SXC_TwainSetCap", "Can't set capability")
    End Sub

    ''' <summary>The index of a flag: 1 gives 0, 4 gives 2; -1 (no match) stays invalid.</summary>
    Private Shared Function IndexOf(ByVal flag As Integer) As Single
        ' Zero and negative flags become -1 instead of reaching Math.Log, which would give
        ' negative infinity or NaN for them.
        If flag <= 0 Then Return -1
        ' The base-2 log of a single-bit flag is its bit position: 8 gives 3. It is returned as a
        ' Single because SetCap takes one.
        Return CSng(Math.Log(flag, 2))
    End Function

    Public Sub GetUnits(ByRef caps As Integer, ByRef current As Integer, ByRef def As Integer)
        GetEnum(Twain_Def.ICAP_UNITS, caps, current, def)
    End Sub

    Public Sub GetPixelTypeInfo(ByRef caps As Integer, ByRef current As Integer, ByRef def As Integer)
        GetEnum(Twain_Def.ICAP_PIXELTYPE, caps, current, def)
    End Sub

    Public Sub GetBitsDepth(ByRef caps As Integer, ByRef current As Integer, ByRef def As Integer)
        GetEnum(Twain_Def.ICAP_BITDEPTH, caps, current, def)
    End Sub

    ''' <summary>
    ''' This takes a flag in the form GetPixelTypeInfo hands out, such as 4, and sets listed index
    ''' 2.
    ''' </summary>
    Public Sub SetPixelType(ByVal flag As Integer)
        SetCap(Twain_Def.ICAP_PIXELTYPE, IndexOf(flag))
    End Sub

    Public Sub SetBitsDepth(ByVal flag As Integer)
        ' The same flag conversion applies. A flag of 8 is bit 3, which selects listed value 3,
        ' and in the depth order 1, 2, 4, 8, 16, 24, 32 that is depth 8.
        SetCap(Twain_Def.ICAP_BITDEPTH, IndexOf(flag))
    End Sub

    Public Sub GetMaxWidth(ByRef value As Single)
        ' Width and height come from the range's current value, not its maximum.
        value = GetCurrent(Twain_Def.ICAP_PHYSICALWIDTH)
    End Sub

    Public Sub GetMaxHeight(ByRef value As Single)
        value = GetCurrent(Twain_Def.ICAP_PHYSICALHEIGHT)
    End Sub

    Public Sub GetXOpticalRes(ByRef value As Single)
        value = GetCurrent(Twain_Def.ICAP_XNATIVERESOLUTION)
    End Sub

    Public Sub GetYOpticalRes(ByRef value As Single)
        value = GetCurrent(Twain_Def.ICAP_YNATIVERESOLUTION)
    End Sub

    ''' <summary>
    ''' The parameter order here (def, current, min, max) differs from GetRange's (min, max, stp,
    ''' def, current). The call maps them by name, and the step is read and dropped.
    ''' </summary>
    Public Sub GetXResolutionInfo(ByRef def As Single, ByRef current As Single, ByRef min As Single, ByRef max As Single)
        Dim stp As Single
        GetRange(Twain_Def.ICAP_XRESOLUTION, min, max, stp, def, current)
    End Sub

    Public Sub GetYResolutionInfo(ByRef def As Single, ByRef current As Single, ByRef min As Single, ByRef max As Single)
        Dim stp As Single
        GetRange(Twain_Def.ICAP_YRESOLUTION, min, max, stp, def, current)
    End Sub

    Public Sub SetXResolution(ByVal value As Single)
        SetCap(Twain_Def.ICAP_XRESOLUTION, value)
    End Sub

    Public Sub SetYResolution(ByVal value As Single)
        SetCap(Twain_Def.ICAP_YRESOLUTION, value)
    End Sub

    Public Sub GetImLayout(ByRef frame As Twain_Def.twFrame)
        Check(Twain_Def.SXC_TwainGetLayout(m_object, frame), "SXC_TwainGetLayout", "Can't retrieve image layout")
    End Sub

    Public Sub SetImLayout(ByVal frame As Twain_Def.twFrame)
        Check(Twain_Def.SXC_TwainSetLayout(m_object, frame), "SXC_TwainSetLayout", "Can't set image layout")
    End Sub

    Public Sub HasFeeder(ByRef value As Boolean)
        ' This call is made only for its exception. GetCurrent throws through Check when the range
        ' can't be read, so reaching the next line means the query succeeded. The value read is
        ' ignored, and value is never set to False.
        GetCurrent(Twain_Def.CAP_FEEDERENABLED)
        value = True
    End Sub

    Public Sub SelectFeeder(ByVal value As Boolean)
        ' Enabled becomes 1 and disabled becomes 0, passed as a Single like every SetCap value.
        SetCap(Twain_Def.CAP_FEEDERENABLED, If(value, 1, 0))
    End Sub

    Public Sub GetBrightnessInfo(ByRef min As Single, ByRef max As Single, ByRef value As Single, ByRef stp As Single)
        Dim def As Single
        ' The range's current value lands in value. The default is read and discarded.
        GetRange(Twain_Def.ICAP_BRIGHTNESS, min, max, stp, def, value)
    End Sub

    Public Sub GetContrastInfo(ByRef min As Single, ByRef max As Single, ByRef value As Single, ByRef stp As Single)
        Dim def As Single
        GetRange(Twain_Def.ICAP_CONTRAST, min, max, stp, def, value)
    End Sub

    Public Sub SetBrightness(ByVal value As Single)
        SetCap(Twain_Def.ICAP_BRIGHTNESS, value)
    End Sub

    Public Sub SetContrast(ByVal value As Single)
        SetCap(Twain_Def.ICAP_CONTRAST, value)
    End Sub

#End Region

End Class

''' <summary>
''' Front end used by the forms for TWAIN. It owns one TwainHelper, created by Init, and shows
''' its pages and progress the way WiaScaner shows WIA's.
''' </summary>
Public Class TwainScaner
    Implements IScaner

    ''' <summary>
    ''' This is Nothing before Init and after Uninit. Every use goes through Helper, which throws in
    ''' that state.
    ''' </summary>
    Private m_helper As TwainHelper
    Private m_parent As Form
    Private m_log As TextBox
    ''' <summary>WiaScaner's page and progress windows serve TWAIN pages too.</summary>
    Private m_display As WiaScaner

    Sub New(ByVal logWnd As TextBox, ByVal parent As Form)
        m_parent = parent
        m_log = logWnd
        ' The display object is created once here. It outlives every helper that Init replaces, so
        ' TWAIN pages and progress always use the same windows.
        m_display = New WiaScaner(logWnd, parent)
    End Sub

    ''' <summary>The helper of the object Init made; the option dialogs work through it.</summary>
    Public ReadOnly Property Helper() As TwainHelper
        Get
            If m_helper Is Nothing Then
                Throw New EmptyTwainObjectException("You must create TWAIN object before using")
            End If
            Return m_helper
        End Get
    End Property

    ' Init TWAIN: create object
    Public Sub Init() Implements IScaner.Init
        ' A second Init disposes the old native object before creating the next. Only one helper's
        ' handle is live at a time.
        If Not m_helper Is Nothing Then
            m_helper.Dispose()
        End If
        m_helper = New TwainHelper(m_parent, m_log)
        ' OnScan is subscribed right after construction, before any scan can run, so every page
        ' and progress message of the new helper reaches it.
        AddHandler m_helper.ScanerMsg, AddressOf OnScan
    End Sub

    ' Delete TWAIN object
    Public Sub Uninit() Implements IScaner.Uninit
        ' This goes through Helper, so Uninit without Init throws EmptyTwainObjectException. If
        ' Dispose throws, m_helper stays set.
        Helper.Dispose()
        m_helper = Nothing
    End Sub

    Public Sub SelectDataSourceUI() Implements IScaner.SelectDataSourceUI
        Helper.SelectSourceUI()
    End Sub

    ' Select a source from the list of sources
    Public Sub SelectDataSourceByID() Implements IScaner.SelectDataSourceByID
        ' The dialog works on the current helper and selects the source itself. Nothing comes back
        ' to this method.
        Dim f As New frmTwainSelSrc(Helper)
        f.ShowDialog(m_parent)
    End Sub

    Public Sub ScanUI() Implements IScaner.ScanUI
        Helper.Scan(True)
    End Sub

    Public Sub Scan() Implements IScaner.Scan
        Helper.Scan(False)
    End Sub

    Public Sub ShowScanForm(ByVal userdata As Integer, ByVal data As IntPtr, ByVal DataSize As Integer) Implements IScaner.ShowScanForm
        m_display.ShowScanForm(userdata, data, DataSize)
    End Sub

    Public Sub SelectDefaultSource()
        Helper.SelectDefaultSource()
    End Sub

    Public Sub ShowSourcesNumber()
        InfoBox(m_parent, "Number of sources: " & Helper.GetSourcesNumber().ToString())
    End Sub

    Public Sub OpenSource()
        Helper.OpenSource()
    End Sub

    Public Sub CloseSource()
        Helper.CloseSource()
    End Sub

    Public Sub ShowStatus()
        Dim isOpen, isSelected, isEnabled As Boolean
        Helper.GetStatus(isOpen, isSelected, isEnabled)
        InfoBox(m_parent, "Source open: " & isOpen.ToString() & ", selected: " & isSelected.ToString() & ", enabled: " & isEnabled.ToString())
    End Sub

    Public Sub ShowScanOptions()
        Dim f As New frmScanOpt(Helper)
        ' Initialize is called before the dialog is shown modally over the parent.
        f.Initialize()
        f.ShowDialog(m_parent)
    End Sub

    Public Sub CorrectBrightnessContrast()
        Dim f As New frmBrightnessContrast(Helper)
        f.ShowDialog(m_parent)
    End Sub

    Protected Sub OnScan(ByVal sender As Object, ByVal e As ScanerCallbackManager.ScanerCallbackEventArgs)
        ' This runs inside the transfer call, once per page and once per progress report. Pages go
        ' through ShowScanForm, and progress goes to the shared display.
        Select Case e.op_code
            Case ScanerCallbackManager.ScanerOperation.Operation_ScanComplete
                ShowScanForm(e.userdata, e.data, e.datasize)
            Case ScanerCallbackManager.ScanerOperation.Operation_Progress
                m_display.ShowScanProgress(e.percents)
        End Select
    End Sub

End Class
