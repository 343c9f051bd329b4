Imports PDFXC
Imports XcPro40Demo

Public Class XcProMoreTests

    ''' <summary>
    ''' Every test in this class chooses its input and output files through this one step, which
    ''' pairs the click on the named button with the answer built from file.
    ''' </summary>
    Private Shared Sub Pick(ByVal form As Form, ByVal button As String, ByVal file As String)
        Ui.Answer(Sub() Ui.Click(form, button), Ui.File(file))
    End Sub

    ''' <summary>Extracts the images of the two-image PDF into folder; returns the messages shown.</summary>
    Private Shared Function Extract(ByVal format As String, ByVal multipage As Boolean, ByVal secondEngine As Boolean, ByVal folder As String) As List(Of String)
        Environment.SetEnvironmentVariable("SHELL_PICK_FOLDER", folder)
        Using dlg As New frmExtractImages()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.TwoImages())
            Ui.Click(dlg, "btnOutputPDF")
            ' Picks the first format entry whose text starts with format, so "PNG" and "TIF"
            ' select by prefix. First throws when no entry matches, which fails the test before OK
            ' is reached.
            Ui.Get(Of ComboBox)(dlg, "cmbFmtSave").SelectedItem = Ui.Get(Of ComboBox)(dlg, "cmbFmtSave").Items.Cast(Of String)().First(Function(f) f.StartsWith(format))
            Ui.Get(Of CheckBox)(dlg, "chkMultypage").Checked = multipage
            ' secondEngine picks one of the two save options, and both Theory cases expect exactly
            ' the same files, so the two options must agree.
            Ui.Get(Of RadioButton)(dlg, If(secondEngine, "optSaveImgX", "optSavePro")).Checked = True
            ' The returned list holds the messages the OK click brought up, and callers compare it
            ' with a single entry.
            Return Ui.Answer(Sub() Ui.Click(dlg, "btnOK"), Ui.Ok)
        End Using
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ImagesAreSavedOneFileEach(ByVal secondEngine As Boolean)
        Dim folder As String = Server.TempFolder()
        ' identify prints width x height. The distinct sizes 40x30 and 20x10 tie IMG1.png and
        ' IMG2.png to the two source images in order.
        Assert.Equal({"2 file(s) extracted"}, Extract("PNG", False, secondEngine, folder))
        Assert.Equal("40x30", Pdfs.Run("identify", "-format %wx%h " & Path.Combine(folder, "IMG1.png")))
        Assert.Equal("20x10", Pdfs.Run("identify", "-format %wx%h " & Path.Combine(folder, "IMG2.png")))
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ImagesAreSavedAsPagesOfOneTiff(ByVal secondEngine As Boolean)
        Dim folder As String = Server.TempFolder()
        ' A second run replaces the file of the first.
        Assert.Equal({"2 file(s) extracted"}, Extract("TIF", True, secondEngine, folder))
        Assert.Equal({"2 file(s) extracted"}, Extract("TIF", True, secondEngine, folder))
        ' Only IMG1.tif may be in the folder, with no IMG2 and no extra copy from the second run,
        ' which shows that both images went into one file.
        Assert.Equal({Path.Combine(folder, "IMG1.tif")}, Directory.GetFiles(folder))
        ' With "%wx%h;" identify reports each TIFF page in turn, so "40x30;20x10;" checks both
        ' that both images are present and their page order.
        Assert.Equal("40x30;20x10;", Pdfs.Run("identify", "-format %wx%h; " & Path.Combine(folder, "IMG1.tif")))
    End Sub

    <Fact>
    Public Sub BookmarksAreAddedEditedAndDeleted()
        Dim input As String = Path.Combine(Server.TempFolder(), "marks.pdf")
        Dim pdf, page As Integer
        PDFXC_Funcs.PXC_NewDocument(pdf, "Key", "Code")
        ' The second page gives the bookmark added later with udPage = 2 a page to point at.
        PDFXC_Funcs.PXC_AddPage(pdf, 612, 792, page)
        PDFXC_Funcs.PXC_AddPage(pdf, 612, 792, page)
        Dim root As IntPtr = PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, IntPtr.Zero, IntPtr.Zero, True, 0, "Root", PDFXC_Funcs.PXC_OutlineDestination.Dest_Page, 0, 0, 0, 0, 0, 0)
        PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, root, New IntPtr(1), True, 0, "Old", PDFXC_Funcs.PXC_OutlineDestination.Dest_Page, 0, 0, 0, 0, 0, 0)
        PDFXC_Funcs.PXC_AddOutlineEntryW(pdf, root, New IntPtr(1), True, 1, "Gone", PDFXC_Funcs.PXC_OutlineDestination.Dest_Page, 0, 0, 0, 0, 0, 0)
        ' The document is written and released before any dialog opens it, so the input file is
        ' complete on disk.
        PDFXC_Funcs.PXC_WriteDocumentA(pdf, input)
        PDFXC_Funcs.PXC_ReleaseDocument(pdf)

        Dim out As String = Path.Combine(Server.TempFolder(), "out.pdf")
        ' Opened as the program opens it: modal, from the main window's Next. The main window is
        ' found through 006's assembly, as VB folds 008's namespace XCPro40Demo into this one.
        Using main As Form = CType(Activator.CreateInstance(GetType(frmOutlines).Assembly.GetType("XcPro40Demo.frmMain")), Form)
            main.Show()
            Ui.Get(Of CheckBox)(main, "chkRun").Checked = False
            ' Choosing the outline option makes Next open the dialog that the second lambda
            ' answers as dlg.
            Ui.Get(Of RadioButton)(main, "rdoOutlines").Checked = True
            Ui.Answer(Sub() Ui.Click(main, "btnNext"), Sub(dlg)
                Pick(dlg, "btnInputPDF", input)
                Dim tree As TreeView = Ui.Get(Of TreeView)(dlg, "treeView")
                Dim rootNode As TreeNode = tree.Nodes(0)
                Assert.Equal({"Old", "Gone"}, rootNode.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                ' Root is selected before New. The expected result "Root:1(Renamed:1,New:2)" shows
                ' that the new entry lands under Root, after its existing children.
                tree.SelectedNode = rootNode
                Ui.Answer(Sub() Ui.Click(dlg, "btnNew"), Sub(f)
                                                             Ui.Get(Of TextBox)(f, "txtTitle").Text = "New"
                                                             Ui.Get(Of NumericUpDown)(f, "udPage").Value = 2
                                                             Ui.Click(f, "btnOK")
                                                         End Sub)
                ' Index 0 is still Old because New was added after the existing children.
                tree.SelectedNode = rootNode.Nodes(0)
                Ui.Answer(Sub() Ui.Click(dlg, "btnEdit"), Sub(f)
                                                              Assert.Equal("Old", Ui.Get(Of TextBox)(f, "txtTitle").Text)
                                                              Ui.Get(Of TextBox)(f, "txtTitle").Text = "Renamed"
                                                              Ui.Click(f, "btnOK")
                                                          End Sub)
                ' Index 1 is still Gone for the same reason. Its absence from the final tree
                ' confirms the delete.
                tree.SelectedNode = rootNode.Nodes(1)
                Ui.Click(dlg, "btnDelete")
                Pick(dlg, "btnOutputPDF", out)
                Ui.Click(dlg, "btnOK")
            End Sub)
        End Using
        ' qpdf's JSON for out is passed as the third argument and read by the script from standard
        ' input. The function w walks the outlines recursively, printing title:page and the
        ' children in parentheses, separated by commas. For example, Root with the kids Renamed on
        ' page 1 and New on page 2 gives "Root:1(Renamed:1,New:2)".
        Dim tree2 As String = Pdfs.Run("python3", "-c ""import json,sys" & vbLf &
            "def w(o): return ','.join(e['title'] + ':' + str(e['destpageposfrom1']) + ('(' + w(e['kids']) + ')' if e['kids'] else '') for e in o)" & vbLf &
            "print(w(json.load(sys.stdin)['outlines']))""", Pdfs.Run("qpdf", "--json " & out))
        ' The trailing vbLf comes from Python's print.
        Assert.Equal("Root:1(Renamed:1,New:2)" & vbLf, tree2)
    End Sub

    ''' <summary>The watermark dialog over a three-page PDF, with its type chosen; OK writes out.</summary>
    Private Shared Sub Watermark(ByVal out As String, ByVal fill As Action(Of Form))
        Using dlg As New frmWatermark()
            dlg.Show()
            ' Three pages let the odd-page and page-number choices be told apart page by page.
            Pick(dlg, "btnInputPDF", Pdfs.Make("w.pdf", 612, 792, 612, 792, 612, 792))
            ' fill runs after the input is loaded and before the output is chosen, so it can set
            ' options that depend on the open document.
            fill(dlg)
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        ' Every watermark test also requires qpdf to find the output structurally sound.
        Assert.Contains("No syntax or stream encoding errors", Pdfs.Run("qpdf", "--check " & out))
    End Sub

    <Fact>
    Public Sub TextWatermarkGoesOnOddPages()
        Dim out As String = Path.Combine(Server.TempFolder(), "out.pdf")
        Watermark(out, Sub(dlg)
                           Ui.Get(Of RadioButton)(dlg, "rdoText").Checked = True
                           Ui.Get(Of TextBox)(dlg, "txtWaterText").Text = "CONFIDENTIAL"
                           Ui.Get(Of RadioButton)(dlg, "rdoOdd").Checked = True
                       End Sub)
        ' pdftotext ends each page with a form feed, so pages(0) to pages(2) are pages 1 to 3. Odd
        ' pages are therefore indexes 0 and 2.
        Dim pages() As String = Pdfs.Run("pdftotext", out & " -").Split(ChrW(12))
        Assert.Contains("CONFIDENTIAL", pages(0))
        Assert.DoesNotContain("CONFIDENTIAL", pages(1))
        Assert.Contains("CONFIDENTIAL", pages(2))
    End Sub

    <Fact>
    Public Sub ImageWatermarkGoesOnItsPage()
        Dim out As String = Path.Combine(Server.TempFolder(), "out.pdf")
        Dim image As String = Path.Combine(Server.TempFolder(), "mark.png")
        ' convert makes a plain 30x20 red image, whose size identifies it in the pdfimages
        ' listing.
        Pdfs.Run("convert", "-size 30x20 xc:red " & image)
        Watermark(out, Sub(dlg)
                           Ui.Get(Of RadioButton)(dlg, "rdoImage").Checked = True
                           Pick(dlg, "btnImageFile", image)
                           Ui.Get(Of NumericUpDown)(dlg, "udPageNum").Value = 2
                       End Sub)
        Dim list As String = Pdfs.Run("pdfimages", "-list " & out)
        ' The pdfimages -list columns start with page, num, type, width and height. This requires
        ' the image on page 2, numbered 0, at 30x20.
        Assert.Matches("\n +2 +0 image +30 +20 ", list)
        ' The two header lines plus one image row make three non-blank lines, so no other page
        ' received an image.
        Assert.Equal(3, list.Split(ChrW(10)).Count(Function(l) l.Trim() <> ""))
    End Sub

    <Fact>
    Public Sub TextOfTwoPagesIsWritten()
        Dim out As String = Path.Combine(Server.TempFolder(), "out.txt")
        Using dlg As New frmTextExtraction()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("t.pdf", 612, 792, 612, 792, 612, 792))
            ' Only the start page is set, and the assertions expect pages 2 and 3 but not page 1.
            Ui.Get(Of NumericUpDown)(dlg, "udFromPage").Value = 2
            Pick(dlg, "btnOutput", out)
            Ui.Click(dlg, "btnOK")
            ' The result is read while the dialog still exists, before Using disposes it.
            Assert.Equal(DialogResult.OK, dlg.DialogResult)
        End Using
        Dim text As String = System.IO.File.ReadAllText(out)
        Assert.Contains("t page 2", text)
        Assert.Contains("t page 3", text)
        Assert.DoesNotContain("t page 1", text)
    End Sub

End Class
