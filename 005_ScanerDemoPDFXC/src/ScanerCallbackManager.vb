''' <summary>
''' Base of the scanner helpers: turns the library's callbacks into ScanerMsg events. The event is
''' raised synchronously, so a page's data pointer is still valid in the handlers.
''' </summary>
Public Class ScanerCallbackManager

    Public Enum ScanerOperation
        Operation_ScanComplete
        Operation_Progress
    End Enum

    Public Class ScanerCallbackEventArgs
        Inherits EventArgs

        Public op_code As ScanerOperation
        Public userdata As Integer
        ''' <summary>Progress as a fraction, 0 to 1.</summary>
        Public percents As Single
        Public data As IntPtr
        Public datasize As Integer
    End Class

    Public Event ScanerMsg(ByVal sender As Object, ByVal e As ScanerCallbackEventArgs)

    Public Sub DoSendScanerMsg(ByVal op As ScanerOperation, ByVal userData As Integer, ByVal percents As Single, ByVal pData As IntPtr, ByVal DataSize As Integer)
        Dim e As New ScanerCallbackEventArgs()
        e.op_code = op
        e.userdata = userData
        e.percents = percents
        e.data = pData
        e.datasize = DataSize
        RaiseEvent ScanerMsg(Me, e)
    End Sub

End Class
