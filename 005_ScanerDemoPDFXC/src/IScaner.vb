''' <summary>
''' Contract for a scanner front end: setup and teardown, choosing a source, scanning, and showing
''' received image data.
''' </summary>
Public Interface IScaner

    Sub Init()
    Sub Uninit()
    Sub SelectDataSourceUI()
    Sub SelectDataSourceByID()
    Sub ScanUI()
    Sub Scan()

    Sub ShowScanForm(ByVal userdata As Integer, ByVal data As IntPtr, ByVal DataSize As Integer)

End Interface
