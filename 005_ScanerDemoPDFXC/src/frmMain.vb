Partial Public Class frmMain

    ''' <summary>
    ''' Created once in New and never replaced. Every TWAIN menu handler binds its delegate to this
    ''' same instance, so steps such as Init, OpenSource, Scan and Uninit run on one object in
    ''' whatever order the user clicks them. Nothing in this form checks that order.
    ''' </summary>
    Private m_TwainScaner As TwainScaner
    ''' <summary>
    ''' The WIA counterpart of m_TwainScaner. It is built in New with the same log box and owner
    ''' form, and every WIA menu handler targets it.
    ''' </summary>
    Private m_WiaScaner As WiaScaner
    ''' <summary>
    ''' Every scanner menu item goes through this one object's CallDemoFunc, which receives the form
    ''' and a DemoFunc delegate. The handlers themselves have no Try block.
    ''' </summary>
    Private m_Caller As Caller

#Region "Main menu"

    ''' <summary>
    ''' Windows Forms dialogs, such as the save dialog, need a single-threaded apartment.
    ''' </summary>
    <System.STAThread()> _
    Public Shared Sub Main()
        ' Passing the default instance to Run makes it the main form, so the message loop, and
        ' with it Main, ends when this form closes.
        System.Windows.Forms.Application.Run(My.Forms.frmMain)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_TwainScaner = New TwainScaner(txtLog, Me)
        ' Must follow InitializeComponent, which creates txtLog; both scanners write to this same
        ' log.
        m_WiaScaner = New WiaScaner(txtLog, Me)
        ' Set before New returns, and therefore before Run shows the form, so m_Caller is never
        ' Nothing when a menu click arrives.
        m_Caller = New Caller(True)
    End Sub 'New


    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' Closes all open forms and stops the message loop started in Main, so Application.Run
        ' returns and the process can end.
        Application.Exit()
    End Sub 'mnuFileExit_Click

    Private Sub DoShowAbout()
        Dim about As frmAbout

        about = New frmAbout()
        ' Passing Me as owner makes the About box modal to this form; the call blocks until the
        ' user closes it.
        about.ShowDialog(Me)

    End Sub


    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_About.Click
        DoShowAbout()
    End Sub 'mnuHelp_About_Click

#End Region

#Region "Scan methods"

#Region "Twain"


    Private Sub mnuTwain_CreateObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_CreateObj.Click
        ' The delegate binds to the TwainScaner made in New, so all TWAIN menu items act on that
        ' one object.
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.Init))
    End Sub

    Private Sub mnuTwain_DS_SelSrcUI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DS_SelSrcUI.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.SelectDataSourceUI))
    End Sub

    Private Sub mnuTwain_DS_BrowseSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DS_BrowseSel.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.SelectDataSourceByID))
    End Sub

    Private Sub mnuTwain_ScanUI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_ScanUI.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.ScanUI))
    End Sub

    Private Sub mnuTwain_Scan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_Scan.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.Scan))
    End Sub

    Private Sub mnuTwain_DelObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DelObj.Click
        ' Uninit does not clear m_TwainScaner, so choosing CreateObj again calls Init on the same
        ' object.
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.Uninit))
    End Sub

    Private Sub mnuTwain_DS_SelDef_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DS_SelDef.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.SelectDefaultSource))
    End Sub

    Private Sub mnuTwain_DS_GetSrcNum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DS_GetSrcNum.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.ShowSourcesNumber))
    End Sub

    Private Sub mnuTwain_DS_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DS_Open.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.OpenSource))
    End Sub

    Private Sub mnuTwain_DS_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_DS_Close.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.CloseSource))
    End Sub

    Private Sub mnuTwain_GetOSEStat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_GetOSEStat.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.ShowStatus))
    End Sub

    Private Sub mnuTwain_ScanOpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_ScanOpt.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.ShowScanOptions))
    End Sub

    Private Sub mnuTwain_CorrectBC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTwain_CorrectBC.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_TwainScaner.CorrectBrightnessContrast))
    End Sub

#End Region

#Region "WIA"

    Private Sub mnuWia_CreateObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWia_CreateObj.Click
        ' Mirrors the TWAIN handlers: each WIA item wraps one m_WiaScaner method in a DemoFunc and
        ' hands it to the shared m_Caller.
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_WiaScaner.Init))
    End Sub

    Private Sub mnuWia_SelDevUI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWia_SelDevUI.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_WiaScaner.SelectDataSourceUI))
    End Sub

    Private Sub mnuWia_SelDevbyID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWia_SelDevbyID.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_WiaScaner.SelectDataSourceByID))
    End Sub

    Private Sub mnuWia_DoTransUI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWia_DoTransUI.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_WiaScaner.ScanUI))
    End Sub

    Private Sub mnuWia_DoTrans_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWia_DoTrans.Click
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_WiaScaner.Scan))
    End Sub

    Private Sub mnuWia_DelObj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWia_DelObj.Click
        ' As with TWAIN, the field keeps its object after Uninit, so Init can be called on it
        ' again.
        m_Caller.CallDemoFunc(Me, New Caller.DemoFunc(AddressOf m_WiaScaner.Uninit))
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' Saves only the active MDI child, so with several scan windows open, the one with focus is
    ''' written.
    ''' </summary>
    Private Sub mnuFile_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Save.Click
        Try
            ' With no child window open ActiveMdiChild is Nothing, and another form type fails the
            ' conversion; either way it throws and ends in the error box.
            Dim frm As frmChild = ActiveMdiChild
            ' Any exception thrown inside SaveToFile is caught by the same handler as a missing or
            ' wrong child window.
            frm.SaveToFile()
        Catch ex As Exception
            ' Only the exception's message reaches the user, shown with this form as owner; the
            ' exception type and stack trace are dropped.
            Common.ErrorBox(Me, ex.Message)
        End Try
    End Sub

End Class 'frmMain
