Imports XcPro40Demo

Public Class XcProTests

    ''' <summary>Opens the dialog and picks file through the dialog its button opens.</summary>
    Private Shared Sub Pick(ByVal form As Form, ByVal button As String, ByVal file As String)
        Ui.Answer(Sub() Ui.Click(form, button), Ui.File(file))
    End Sub

    ''' <summary>
    ''' Tests that need a second file beside this one derive its name by replacing "out.pdf", as
    ''' PdfVersionIsRewritten does.
    ''' </summary>
    Private Shared Function Output() As String
        Return Path.Combine(Server.TempFolder(), "out.pdf")
    End Function

    Private Shared Function Text(ByVal pdf As String) As String
        ' Checking with qpdf first means that every AssertPages also fails on a structurally
        ' broken output.
        Assert.Contains("No syntax or stream encoding errors", Pdfs.Run("qpdf", "--check " & pdf))
        Return Pdfs.Run("pdftotext", pdf & " -")
    End Function

    Private Shared Sub AssertPages(ByVal pdf As String, ByVal ParamArray pages() As String)
        ' Splitting on form feeds gives one piece per page. Trimming and dropping empty pieces
        ' removes the piece after the last form feed. For example, "a page 1\f a page 2\f" becomes
        ' {"a page 1", "a page 2"}, which is compared in order.
        Dim found() As String = Text(pdf).Split(ChrW(12)).Select(Function(p) p.Trim()).Where(Function(p) p <> "").ToArray()
        Assert.Equal(pages, found)
    End Sub

    ''' <summary>pdfinfo's report with its runs of spaces folded.</summary>
    Private Shared Function PdfInfo(ByVal args As String) As String
        ' pdfinfo pads its columns with spaces. Folding each run to one space lets assertions such
        ' as "Page 2 rot: 90" match whatever the padding.
        Return System.Text.RegularExpressions.Regex.Replace(Pdfs.Run("pdfinfo", args), " +", " ")
    End Function

    <Fact>
    Public Sub MergeAppendsTheFilesInListOrder()
        Dim out As String = Output()
        Using dlg As New frmMerge()
            dlg.Show()
            Pick(dlg, "btnSelect", Pdfs.Make("a.pdf", 612, 792, 612, 792))
            Pick(dlg, "btnSelect", Pdfs.Make("b.pdf", 300, 400))
            Pick(dlg, "btnSelect", Pdfs.Make("c.pdf", 612, 792, 500, 500))
            ' The second column of the first row shows a.pdf's page count.
            Assert.Equal("2", Ui.Get(Of ListView)(dlg, "lstView").Items(0).SubItems(1).Text)
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        AssertPages(out, "a page 1", "a page 2", "b page 1", "c page 1", "c page 2")
    End Sub

    <Fact>
    Public Sub MergeOfOneFileSaysSo()
        Using dlg As New frmMerge()
            dlg.Show()
            Pick(dlg, "btnSelect", Pdfs.Make("a.pdf", 612, 792))
            Pick(dlg, "btnOutputPDF", Output())
            ' One file is not enough, and the check is only on the message shown.
            Dim shown = Ui.Answer(Sub() Ui.Click(dlg, "btnOK"), Ui.Ok)
            Assert.Equal({"Must be at least two files to merge"}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub OptimizationRewritesInPlaceAndShowsTheNewSize()
        Dim file As String = Pdfs.Make("a.pdf", 612, 792, 612, 792)
        Using dlg As New frmOptimization()
            dlg.Show()
            Pick(dlg, "btnSelect", file)
            Dim shown = Ui.Answer(Sub() Ui.Click(dlg, "btnOK"), Ui.Ok)
            Assert.Equal({"Optimization complete"}, shown)
            Dim row As ListViewItem = Ui.Get(Of ListView)(dlg, "lstView").Items(0)
            ' The fourth column must show the file's size after the rewrite, formatted by
            ' GetSeparatedString.
            Assert.Equal(GetSeparatedString(New FileInfo(file).Length.ToString()), row.SubItems(3).Text)
        End Using
        AssertPages(file, "a page 1", "a page 2")
        ' /ObjStm in the raw bytes shows that the optimized file was written with object streams.
        Assert.Contains("/ObjStm", System.IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub ExtractPagesKeepsTheListedPagesInOrder()
        Dim out As String = Output()
        Using dlg As New frmExtractPages()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792, 612, 792, 612, 792))
            ' "1,3-4" mixes a single page with a range, which yields pages 1, 3 and 4.
            Ui.Get(Of TextBox)(dlg, "txtSelectedPage").Text = "1,3-4"
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        AssertPages(out, "a page 1", "a page 3", "a page 4")
    End Sub

    <Fact>
    Public Sub ExtractPagesRefusesAnEmptyListAndSkipsPageZero()
        Dim out As String = Output()
        Using dlg As New frmExtractPages()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792))
            Pick(dlg, "btnOutputPDF", out)
            ' The descending range "3-2" is expected to give no pages, and so the refusal message.
            Ui.Get(Of TextBox)(dlg, "txtSelectedPage").Text = "3-2"
            Assert.Equal({"Setup pages to extract"}, Ui.Answer(Sub() Ui.Click(dlg, "btnOK"), Ui.Ok))
            ' Page 0 is expected to be skipped, leaving only page 2 in the output.
            Ui.Get(Of TextBox)(dlg, "txtSelectedPage").Text = "0,2"
            Ui.Click(dlg, "btnOK")
        End Using
        AssertPages(out, "a page 2")
    End Sub

    <Fact>
    Public Sub PageInfoShowsBoxRotationAndInfo()
        Dim file As String = Pdfs.Make("a.pdf", 612, 792, 300, 400)
        Dim rotated As String = Output()
        ' qpdf rotates only page 2, by 90 degrees. Page 1 stays as it is.
        Pdfs.Run("qpdf", file & " --rotate=+90:2 " & rotated)
        Using dlg As New frmPageInfo()
            dlg.Show()
            Pick(dlg, "btnInputPDF", rotated)
            Ui.Get(Of NumericUpDown)(dlg, "udPageNum").Value = 2
            ' With the first coordinate system, right and top are expected to be 300 and 400, page
            ' 2's unrotated box.
            Ui.Get(Of ComboBox)(dlg, "cmbCoords").SelectedIndex = 0
            Assert.Equal("300", Ui.Get(Of TextBox)(dlg, "txtRight").Text)
            Assert.Equal("400", Ui.Get(Of TextBox)(dlg, "txtTop").Text)
            Assert.Equal("90", Ui.Get(Of TextBox)(dlg, "txtRotateAngle").Text)
            Assert.Equal("Title of a.pdf", Ui.Get(Of TextBox)(dlg, "txtTitle").Text)
            Assert.Equal("Tests", Ui.Get(Of TextBox)(dlg, "txtAuthor").Text)
            ' The subject is expected to be empty, while the title and author come through from
            ' the made file.
            Assert.Equal("", Ui.Get(Of TextBox)(dlg, "txtSubject").Text)
        End Using
    End Sub

    <Fact>
    Public Sub RotatePageTurnsOnlyThatPage()
        Dim out As String = Output()
        Using dlg As New frmRotatePage()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792, 612, 792))
            Ui.Get(Of NumericUpDown)(dlg, "udPageNum").Value = 2
            Ui.Get(Of NumericUpDown)(dlg, "udAngle").Value = 90
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        ' Only pages 1 and 2 are reported, and after folding their lines read "Page N rot: A".
        Dim info As String = PdfInfo("-f 1 -l 2 " & out)
        Assert.Contains("Page 1 rot: 0", info)
        Assert.Contains("Page 2 rot: 90", info)
    End Sub

    <Fact>
    Public Sub PdfVersionIsRewritten()
        Dim out As String = Output()
        Dim file As String = Output().Replace("out.pdf", "v14.pdf")
        ' --force-version sets the header to 1.4, so the dialog's current version starts at "Ver.
        ' 1.4".
        Pdfs.Run("qpdf", "--force-version=1.4 " & Pdfs.Make("a.pdf", 612, 792) & " " & file)
        Using dlg As New frmPDFVer()
            dlg.Show()
            Pick(dlg, "btnInput", file)
            Assert.Equal("Ver. 1.4", Ui.Get(Of TextBox)(dlg, "txtCurVer").Text)
            Dim versions As ComboBox = Ui.Get(Of ComboBox)(dlg, "cmbNewVer")
            ' The last entry in the version list is expected to write a %PDF-1.6 header.
            versions.SelectedIndex = versions.Items.Count - 1
            Pick(dlg, "btnOutput", out)
            Ui.Click(dlg, "btnOK")
        End Using
        Assert.StartsWith("%PDF-1.6", System.IO.File.ReadAllText(out))
    End Sub

    <Fact>
    Public Sub CropSetsTheCropBoxOfThatPage()
        Dim out As String = Output()
        Using dlg As New frmCropPage()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792, 612, 792))
            ' The width field is filled from the first page as soon as the input loads.
            Assert.Equal("612", Ui.Get(Of TextBox)(dlg, "txtPageWidth").Text)
            Ui.Get(Of NumericUpDown)(dlg, "udPageNum").Value = 2
            Ui.Get(Of TextBox)(dlg, "txtLeft").Text = "10"
            Ui.Get(Of TextBox)(dlg, "txtTop").Text = "700"
            Ui.Get(Of TextBox)(dlg, "txtRight").Text = "300"
            Ui.Get(Of TextBox)(dlg, "txtBottom").Text = "20"
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        Dim info As String = PdfInfo("-box -f 1 -l 2 " & out)
        ' pdfinfo prints each box as left, bottom, right, top, so 10, 20, 300 and 700 appear as
        ' "10.00 20.00 300.00 700.00". Page 1 keeps its full 612x792.
        Assert.Contains("Page 2 CropBox: 10.00 20.00 300.00 700.00", info)
        Assert.Contains("Page 1 CropBox: 0.00 0.00 612.00 792.00", info)
    End Sub

    <Fact>
    Public Sub CropWithAnEmptyMarginSaysSo()
        Dim out As String = Output()
        Dim shown As List(Of String) = Nothing
        ' The dialog is opened modally here so that its closing result can be checked as well.
        Dim result As DialogResult = Modal("frmCropPage", Sub(dlg)
                                                               Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792))
                                                               Ui.Get(Of TextBox)(dlg, "txtLeft").Text = ""
                                                               Pick(dlg, "btnOutputPDF", out)
                                                               shown = Ui.Answer(Sub() Ui.Click(dlg, "btnOK"), Ui.Ok)
                                                               ' Closing inside the answer ends ShowDialog, which
                                                               ' lets Modal return.
                                                               dlg.Close()
                                                           End Sub)
        Assert.Single(shown)
        Assert.NotEqual(DialogResult.OK, result)
        ' The empty margin must stop the write altogether, not just show a message.
        Assert.False(System.IO.File.Exists(out))
    End Sub

    <Fact>
    Public Sub CopyPageRangeMakesANewDocument()
        Dim out As String = Output()
        Using dlg As New frmCopyPage()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792, 612, 792))
            Ui.Get(Of NumericUpDown)(dlg, "udPageFrom").Value = 2
            ' The range is inclusive at both ends, so 2 to 3 yields two pages.
            Ui.Get(Of NumericUpDown)(dlg, "udPageTo").Value = 3
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        AssertPages(out, "a page 2", "a page 3")
    End Sub

    ''' <summary>Opens the dialog modally, as frmMain does, and runs answer on it; returns how it closed.</summary>
    Private Shared Function Modal(ByVal name As String, ByVal answer As Action(Of Form)) As DialogResult
        Dim result As DialogResult
        ' The form is found by name in frmMerge's assembly under XcPro40Demo. A misspelled name
        ' makes CreateInstance return Nothing.
        Using dlg As Form = CType(GetType(frmMerge).Assembly.CreateInstance("XcPro40Demo." & name), Form)
            ' result is set inside the lambda. ShowDialog blocks until the answer closes the form.
            Ui.Answer(Sub() result = dlg.ShowDialog(), answer)
        End Using
        Return result
    End Function

    <Theory>
    <InlineData("frmOptimization", "btnSelect")>
    <InlineData("frmPageInfo", "btnInputPDF")>
    <InlineData("frmRotatePage", "btnInputPDF")>
    <InlineData("frmOutlines", "btnInputPDF")>
    <InlineData("frmWatermark", "btnInputPDF")>
    <InlineData("frmPDFVer", "btnInput")>
    Public Sub DamagedInputIsRefused(ByVal name As String, ByVal button As String)
        Dim damaged As String = Path.Combine(Server.TempFolder(), "damaged.pdf")
        System.IO.File.WriteAllText(damaged, "not a PDF")
        Dim shown As List(Of String) = Nothing
        Modal(name, Sub(dlg)
                        ' The file dialog is answered with the damaged file, and then exactly one
                        ' message is expected.
                        shown = Ui.Answer(Sub() Ui.Click(dlg, button), Ui.File(damaged), Ui.Ok)
                        dlg.Close()
                    End Sub)
        Assert.Single(shown)
    End Sub

    <Theory>
    <InlineData("frmMerge", "btnSelect", "btnOutputPDF")>
    <InlineData("frmExtractPages", "btnInputPDF", "btnOutputPDF")>
    <InlineData("frmRotatePage", "btnInputPDF", "btnOutputPDF")>
    <InlineData("frmOutlines", "btnInputPDF", "btnOutputPDF")>
    <InlineData("frmWatermark", "btnInputPDF", "btnOutputPDF")>
    <InlineData("frmPDFVer", "btnInput", "btnOutput")>
    <InlineData("frmCropPage", "btnInputPDF", "btnOutputPDF")>
    <InlineData("frmRemove", "btnInputPDF", "btnOutputPDF")>
    Public Sub OutputThatCannotBeWrittenIsNotDone(ByVal name As String, ByVal input As String, ByVal output As String)
        Dim file As String = Pdfs.Make("a.pdf", 612, 792, 612, 792)
        Dim shown As List(Of String) = Nothing
        Dim result As DialogResult = Modal(name, Sub(dlg)
                                                     Pick(dlg, input, file)
                                                     If name = "frmMerge" Then Pick(dlg, input, file)
                                                     ' Each form's required field is filled so that OK
                                                     ' reaches the write step instead of stopping at a
                                                     ' validation message.
                                                     If name = "frmExtractPages" Then Ui.Get(Of TextBox)(dlg, "txtSelectedPage").Text = "1"
                                                     If name = "frmWatermark" Then Ui.Get(Of TextBox)(dlg, "txtWaterText").Text = "DRAFT"
                                                     If name = "frmPDFVer" Then Ui.Get(Of ComboBox)(dlg, "cmbNewVer").SelectedIndex = 0
                                                     ' The "missing" subfolder is never created, so the
                                                     ' write there cannot succeed. One message and a
                                                     ' result other than OK are expected.
                                                     Pick(dlg, output, Path.Combine(Server.TempFolder(), "missing", "out.pdf"))
                                                     shown = Ui.Answer(Sub() Ui.Click(dlg, "btnOK"), Ui.Ok)
                                                     dlg.Close()
                                                 End Sub)
        Assert.Single(shown)
        Assert.NotEqual(DialogResult.OK, result)
    End Sub

    <Fact>
    Public Sub RemovePageLeavesTheOthers()
        Dim out As String = Output()
        Using dlg As New frmRemove()
            dlg.Show()
            Pick(dlg, "btnInputPDF", Pdfs.Make("a.pdf", 612, 792, 612, 792, 612, 792))
            ' Removing page 2 of three must leave pages 1 and 3 in their order.
            Ui.Get(Of NumericUpDown)(dlg, "udPage").Value = 2
            Pick(dlg, "btnOutputPDF", out)
            Ui.Click(dlg, "btnOK")
        End Using
        AssertPages(out, "a page 1", "a page 3")
    End Sub

End Class
