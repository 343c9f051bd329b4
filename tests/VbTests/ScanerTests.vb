Imports ScanerDemo_PDFXC

''' <summary>
''' Tests frmMain through its menu items by name: WIA and TWAIN scans into an MDI page window,
''' saving that page as PDF, and the messages shown when no scanner object exists.
''' </summary>
Public Class ScanerTests

    Private Shared Sub Menu(ByVal form As Form, ByVal item As String)
        ' PerformClick runs the item's Click handler as if it were chosen from the menu.
        Ui.Get(Of MenuItem)(form, item).PerformClick()
    End Sub

    ''' <summary>Clicks a menu item whose job opens a dialog, and answers the dialog.</summary>
    Private Shared Function MenuAnswering(ByVal form As Form, ByVal item As String, ByVal ParamArray answers As Action(Of Form)()) As List(Of String)
        ' Passes the click as an action plus one handler per expected dialog. The returned list is
        ' what the tests compare with the expected message texts.
        Return Ui.Answer(Sub() Menu(form, item), answers)
    End Function

    Private Shared Function Page(ByVal main As frmMain) As Bitmap
        ' Requires exactly one page window, so a scan that made none or a second one fails here.
        Assert.Single(main.MdiChildren)
        Return Ui.Get(Of Bitmap)(main.MdiChildren(0), "m_Bitmap")
    End Function

    <Fact>
    Public Sub WiaPageOpensAndSavesAsPdf()
        Dim pdf As String = Path.Combine(Server.TempFolder(), "scan.pdf")
        Using main As New frmMain()
            main.Show()
            Menu(main, "mnuWia_CreateObj")
            MenuAnswering(main, "mnuWia_SelDevbyID", Sub(dlg)
                                                         ' Index 1 is the second device, and its ID shows in
                                                         ' txtDevID as soon as the selection changes.
                                                         Ui.Get(Of ComboBox)(dlg, "cmbDevID").SelectedIndex = 1
                                                         Assert.Equal("SYNTH-0002", Ui.Get(Of TextBox)(dlg, "txtDevID").Text)
                                                         Ui.Click(dlg, "btnSel")
                                                     End Sub)
            Menu(main, "mnuWia_DoTrans")
            Assert.Equal(New Size(850, 1100), Page(main).Size)
            ' Upright: the colour band lies just below the middle.
            Assert.NotEqual(Color.White.ToArgb(), Page(main).GetPixel(425, 570).ToArgb())
            ' Makes the page window the active child before File > Save.
            main.MdiChildren(0).Activate()
            ' pdf does not exist yet, so "missing" sits under a folder that isn't there and the
            ' write fails. Ui.Ok dismisses the resulting message.
            Dim shown = MenuAnswering(main, "mnuFile_Save", Ui.File(Path.Combine(pdf, "missing", "scan.pdf")), Ui.Ok)
            Assert.Equal({"Can't write pdf file!"}, shown)
            shown = MenuAnswering(main, "mnuFile_Save", Ui.File(pdf))
            ' An empty list means the save raised no message.
            Assert.Empty(shown)
        End Using
        ' pdfimages -list prints one row per image. The pattern requires page 1, image 0, 850 by
        ' 1100 pixels, in RGB.
        Assert.Matches("\n +1 +0 image +850 +1100 +rgb ", Pdfs.Run("pdfimages", "-list " & pdf))
        ' qpdf --show-npages prints the page count followed by a newline.
        Assert.Equal("1" & vbLf, Pdfs.Run("qpdf", "--show-npages " & pdf))
    End Sub

    <Fact>
    Public Sub ExitAfterAScanEndsCleanly()
        ' Not in a Using block, because the test disposes both windows itself in a set order.
        Dim main As New frmMain()
        main.Show()
        Menu(main, "mnuWia_CreateObj")
        MenuAnswering(main, "mnuWia_SelDevbyID", Sub(dlg) Ui.Click(dlg, "btnSel"))
        Menu(main, "mnuWia_DoTrans")
        Dim child As Form = main.MdiChildren(0)
        ' As File > Exit does: the page window is disposed with the main window, then on its own.
        main.Dispose()
        ' Disposing the child again after its parent must not throw.
        child.Dispose()
        Assert.True(child.IsDisposed)
    End Sub

    <Fact>
    Public Sub WiaTransferNeedsTheObject()
        Using main As New frmMain()
            main.Show()
            ' Without mnuWia_CreateObj, the transfer stops at this message.
            Dim shown = MenuAnswering(main, "mnuWia_DoTrans", Ui.Ok)
            Assert.Equal({"You must create WIA object before using"}, shown)
            ' With the object but no device selected, the transfer fails.
            Menu(main, "mnuWia_CreateObj")
            shown = MenuAnswering(main, "mnuWia_DoTrans", Ui.Ok)
            Assert.Equal({"Can't do transfer"}, shown)
        End Using
    End Sub

    ''' <summary>A TWAIN object with the second source selected and open.</summary>
    Private Shared Sub OpenSecondSource(ByVal main As frmMain)
        Menu(main, "mnuTwain_CreateObj")
        MenuAnswering(main, "mnuTwain_DS_BrowseSel", Sub(dlg)
                                                           ' Index 1 selects the second source in the list.
                                                           Ui.Get(Of ComboBox)(dlg, "cmbSource").SelectedIndex = 1
                                                           Ui.Click(dlg, "btnSel")
                                                       End Sub)
        Menu(main, "mnuTwain_DS_Open")
    End Sub

    <Fact>
    Public Sub TwainOptionsChangeTheNextPage()
        Using main As New frmMain()
            main.Show()
            OpenSecondSource(main)
            MenuAnswering(main, "mnuTwain_ScanOpt", Sub(dlg)
                                                        ' The dialog opens with the open source's current
                                                        ' values: 300 optical and 100 by 100 resolution.
                                                        Assert.Equal("300", Ui.Get(Of TextBox)(dlg, "txtXOpticalRes").Text)
                                                        Assert.Equal("100", Ui.Get(Of TextBox)(dlg, "txtXRes").Text)
                                                        Assert.Equal("100", Ui.Get(Of TextBox)(dlg, "txtYRes").Text)
                                                        Ui.Get(Of TextBox)(dlg, "txtXRes").Text = "150"
                                                        Ui.Click(dlg, "btnSetXRes")
                                                        Ui.Get(Of TextBox)(dlg, "txtYRes").Text = "150"
                                                        Ui.Click(dlg, "btnSetYRes")
                                                        ' Each setting is applied by its own Set button, so
                                                        ' closing the dialog afterwards does not undo them.
                                                        Ui.Get(Of ComboBox)(dlg, "cmbPixType").Text = "Gray"
                                                        Ui.Click(dlg, "btnSetPixType")
                                                        dlg.Close()
                                                    End Sub)
            Menu(main, "mnuTwain_Scan")
            Dim scanned As Bitmap = Page(main)
            ' Raising both resolutions from 100 to 150 scales the page by 1.5, for example 850 by
            ' 1100 becomes 1275 by 1650.
            Assert.Equal(New Size(1275, 1650), scanned.Size)
            ' The Gray pixel type arrives as an 8-bit indexed bitmap.
            Assert.Equal(Imaging.PixelFormat.Format8bppIndexed, scanned.PixelFormat)
        End Using
    End Sub

    <Fact>
    Public Sub TwainBrightnessReachesTheNextPage()
        Using main As New frmMain()
            main.Show()
            OpenSecondSource(main)
            MenuAnswering(main, "mnuTwain_CorrectBC", Sub(dlg)
                                                          ' The brightness takes effect only after btnSet is
                                                          ' clicked.
                                                          Ui.Get(Of TrackBar)(dlg, "trackBrightness").Value = -500
                                                          Ui.Click(dlg, "btnSet")
                                                      End Sub)
            Menu(main, "mnuTwain_Scan")
            ' White paper, made darker by half the range.
            Assert.Equal(127, CInt(Page(main).GetPixel(400, 300).R))
        End Using
    End Sub

    <Fact>
    Public Sub TwainScanNeedsTheObject()
        Using main As New frmMain()
            main.Show()
            ' Without mnuTwain_CreateObj, the scan stops at this message.
            Dim shown = MenuAnswering(main, "mnuTwain_Scan", Ui.Ok)
            Assert.Equal({"You must create TWAIN object before using"}, shown)
        End Using
    End Sub

End Class
