Imports TouchnPrint

''' <summary>Printing labels: every print read back from the PDF queue.</summary>
Public Class PrintTests

    ''' <summary>
    ''' Settings reads the form's private mySettings field through Member, so a test changes the
    ''' same settings object the form prints from, not a new clsSettings read from storage.
    ''' </summary>
    Private Shared Function Settings(form As x_frmMain) As clsSettings
        Return DirectCast(Member(form, "mySettings"), clsSettings)
    End Function

    ''' <summary>The sample job, nest index shown, on a label big enough for every line.</summary>
    Private Shared Function ShowSample(Optional nestIndex As Integer = 0, Optional ilbl As String = "stubs/sample/xml.ilbl") As x_frmMain
        Dim form = ShowJob(Values(ilbl))
        ' A 6 by 4 label is set after ShowJob, on the settings the form already holds, so every
        ' expected line of the layout tests has room on the printed label.
        Settings(form).LabelWidth = 6
        Settings(form).LabelHeight = 4
        ' The nest is chosen through the combo box's SelectedIndex, so the form's own selection
        ' handling runs, and Refresh repaints before any part is clicked.
        DirectCast(Member(form, "cboNests"), ComboBox).SelectedIndex = nestIndex
        form.Refresh()
        Return form
    End Function

    ''' <summary>
    ''' Each row sets LabelsToPrint, clicks one part of nest 2 and expects that many PDFs, each
    ''' naming the part. Only the "0" row leaves the part marked as clicked; for example, "1" on
    ''' part 4 expects four labels and no mark.
    ''' </summary>
    <Theory>
    <InlineData("0", 6, 1, True)>
    <InlineData("1", 4, 4, False)>
    <InlineData("2", 6, 3, False)>
    Public Sub ClickingAPartPrintsItsLabels(labelsToPrint As String, part As Integer, labels As Integer, markedClicked As Boolean)
        OnUi(Sub()
                 Dim form = ShowSample(2)
                 Settings(form).LabelsToPrint = labelsToPrint
                 ' Printed collects only the PDFs produced by this one click, so the count
                 ' compares against the labels for this row alone.
                 Dim pdfs = Printed(Sub() ClickPart(form, part))
                 Assert.Equal(labels, pdfs.Count)
                 ' The part name comes from the same drawing index that was clicked, so every PDF
                 ' must carry that name.
                 Dim name As String = Drawings(form)(part).PartName
                 Assert.All(pdfs, Sub(pdf) Assert.Contains(name, PdfText(pdf)))
                 Assert.Equal(markedClicked, Drawings(form)(part).WasClicked)
             End Sub)
    End Sub

    ''' <summary>
    ''' A first click prints one label. A second click asks first: No prints nothing and Yes prints
    ''' again. Clear then drops the mark.
    ''' </summary>
    <Fact>
    Public Sub APrintedPartAsksBeforePrintingAgainAndClearUnmarksIt()
        OnUi(Sub()
                 Dim form = ShowSample()
                 Assert.Single(Printed(Sub() ClickPart(form, 0)))
                 Dim said As List(Of String) = Nothing
                 ' said is assigned inside the lambda, so it holds the messages shown during the
                 ' No click, and that answer must leave the queue empty.
                 Assert.Empty(Printed(Sub() said = Answering(Sub() ClickPart(form, 0), DialogResult.No)))
                 Assert.Equal({"This label has been previously printed. Would you like to print it again?"}, said)
                 Assert.Single(Printed(Sub() Answering(Sub() ClickPart(form, 0), DialogResult.Yes)))
                 ' Clear runs after the part has been printed twice, so it must remove the mark
                 ' even after a reprint.
                 ClickMenu(form, "btnClear")
                 Assert.False(Drawings(form)(0).WasClicked)
             End Sub)
    End Sub

    ''' <summary>
    ''' The job row expects every copy, with PARTA three times and PARTB and PARTC twice each. The
    ''' sheet row and the one-per-part row expect each part once.
    ''' </summary>
    <Theory>
    <InlineData("PrintSheetToolStripMenuItem", True, "PARTA PARTB")>
    <InlineData("PrintJobToolStripMenuItem1", False, "PARTA PARTA PARTA PARTB PARTB PARTC PARTC")>
    <InlineData("Print1LabelPerPartToolStripMenuItem", True, "PARTA PARTB PARTC")>
    Public Sub ThePrintMenuPrintsTheSheetTheJobOrOneLabelAPart(item As String, showRepeated As Boolean, parts As String)
        OnUi(Sub()
                 Dim vals = Values("stubs/sample/xml.ilbl")
                 ' Entry 5 of the start values is overwritten with the showRepeated flag as text
                 ' before the form is built, so the form starts with that option.
                 vals(5) = showRepeated.ToString()
                 Dim form = ShowJob(vals)
                 Dim pdfs = Printed(Sub() Answering(Sub() ClickMenu(form, item), DialogResult.Yes))
                 ' Sorting the part names makes the check independent of the order in which the
                 ' PDFs leave the queue.
                 Assert.Equal(parts, String.Join(" ", pdfs.Select(AddressOf LabelPart).OrderBy(Function(name) name)))
             End Sub)
    End Sub

    ''' <summary>The standard label in its layouts: lines a row or pairs a row, with or without
    ''' prefixes and label info 5-8; the part image at the right or the bottom; printer name and
    ''' date.</summary>
    <Theory>
    <InlineData(True, True, True, "Right", "PART: PARTA|QTY: 3|NEST ID: 1|MATERIAL# Birch Ply 18|LABEL1: Job 1001 +LABEL2: Cabinet 1|LABEL7: Bin 4 +LABEL8: Cart 2")>
    <InlineData(True, True, False, "Bottom", "DESC: Side panel|LABEL5: Kitchen|LABEL8: Cart 2")>
    <InlineData(False, False, False, "Right", "PARTA|Side panel|3|1|Birch Ply 18|Job 1001|Grain long")>
    <InlineData(False, True, False, "Bottom", "PARTA|Side panel|Job 1001|Grain long|Kitchen|Row 1|Bin 4|Cart 2")>
    Public Sub TheStandardLabelFollowsItsLayout(prefixes As Boolean, info58 As Boolean, horizontal As Boolean, imageAt As String, lines As String)
        OnUi(Sub()
                 Dim form = ShowSample()
                 With Settings(form)
                     .ShowPartPrefixes = prefixes
                     .ShowLabelInfo58 = info58
                     .AlignHorizontal = horizontal
                     .ImageLocation = imageAt
                     .ShowPrinterNameLabel = True
                     .ShowPrinterNameY = 250
                     .ShowDateTimeLabel = True
                     .ShowDateTimeY = 270
                     ' LABEL1 is set here because the expected lines such as "LABEL1: Job 1001"
                     ' depend on that header text.
                     .LabelHeaders.LabelHeader1 = "LABEL1"
                 End With
                 ' Single fails unless the click produced exactly one PDF.
                 Dim pdf = Printed(Sub() ClickPart(form, 0)).Single()
                 Dim text = PdfText(pdf)
                 For Each line In lines.Split("|"c)
                     ' Each expected line must fill a whole text line, with only surrounding
                     ' whitespace allowed; (?m) lets ^ and $ match at every line break. In "Job
                     ' 1001 +LABEL2" the + is a quantifier on the space, so paired entries may be
                     ' separated by one or more spaces.
                     Assert.Matches("(?m)^\s*" & line & "\s*$", text)
                 Next
                 ' Kitchen appears only through label info 5-8, so its presence must follow info58
                 ' in both directions.
                 Assert.Equal(info58, text.Contains("Kitchen"))
                 ' PDF is looked for as the printer-name line, and the short form of today's date
                 ' as the date line.
                 Assert.Contains("PDF", text)
                 Assert.Contains(Date.Now.ToShortDateString(), text)
                 ' Every layout must still carry exactly one image, the part image, whether it
                 ' sits at the right or the bottom.
                 Assert.Equal(1, PdfImages(pdf))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheShopFittersSwitchPrintsTheirLabel()
        OnUi(Sub()
                 ' The switch is written under the current user's registry key before the form is
                 ' built, so the form is created with it already set.
                 Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Bravinor\TNP").SetValue("ShopFitters", "1")
                 Dim form = ShowSample()
                 Dim pdf = Printed(Sub() ClickPart(form, 0)).Single()
                 For Each line In {"Job # Job 1001", "Item # Cabinet 1", "Desc # DESC: Side panel", "Colour: MATERIAL# Birch Ply 18", "Qty# 3", "Grain long"}
                     Assert.Contains(line, PdfText(pdf))
                 Next
                 ' The part image fits beside the text: the page stays mostly white.
                 Dim page = Path.Combine(Path.GetTempPath(), "shopfitters")
                 ' pdftoppm renders the page at 40 dpi into page & ".png", and -singlefile keeps a
                 ' page number out of the name. WaitForExit makes sure the file exists before
                 ' Bitmap opens it.
                 Process.Start("pdftoppm", "-png -r 40 -singlefile """ & pdf & """ " & page).WaitForExit()
                 Using picture As New Bitmap(page & ".png")
                     ' Index n maps to column n Mod Width and row n \ Width, so each pixel is read
                     ' once; brightness under 0.5 counts as dark.
                     Dim dark = Enumerable.Range(0, picture.Width * picture.Height).Count(Function(n) picture.GetPixel(n Mod picture.Width, n \ picture.Width).GetBrightness() < 0.5)
                     ' The share must fall between 0.1% and 20%; on a 240 by 160 pixel render that
                     ' is about 38 to 7,680 dark pixels.
                     Assert.InRange(dark / (picture.Width * picture.Height), 0.001, 0.2)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub AJobWithALabelConfigurationPrintsItsLabelImages()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 form.Show()
                 OpenFile(form, "stubs/sample/job.tnp")
                 ' The form opens job.tnp through OpenFile rather than ShowJob. Part 2's label
                 ' must then carry one image and no PART text.
                 Dim pdf = Printed(Sub() ClickPart(form, 2)).Single()
                 Assert.Equal(1, PdfImages(pdf))
                 Assert.DoesNotContain("PART", PdfText(pdf))
             End Sub)
    End Sub

    ''' <summary>Copies follow the label multiplier, and with double-down only while the nest's
    ''' material X size is under the threshold.</summary>
    <Theory>
    <InlineData(False, False, 0, 1)>
    <InlineData(True, False, 0, 2)>
    <InlineData(True, True, 60, 2)>
    <InlineData(True, True, 40, 1)>
    Public Sub CopiesFollowTheMultiplierSettings(multiplier As Boolean, doubleDown As Boolean, threshold As Integer, pages As Integer)
        OnUi(Sub()
                 Dim form = ShowSample()
                 With Settings(form)
                     .EnableLabelMultiplier = multiplier
                     .LabelMultiplier = 2
                     .EnableDoubleDown = doubleDown
                     .DoubleDownThreshold = threshold
                     ' Orientation stays 0 in every row, so the two double-down rows differ only
                     ' in the threshold: 60 keeps two pages and 40 gives one.
                     .DoubleDownOrientation = 0
                 End With
                 ' Copies are counted as pages of the one PDF a click produces, not as separate
                 ' PDFs.
                 Assert.Equal(pages, PdfPages(Printed(Sub() ClickPart(form, 0)).Single()))
             End Sub)
    End Sub

End Class
