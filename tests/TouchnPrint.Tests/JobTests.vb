Imports TouchnPrint

''' <summary>Opening a job and showing its nests.</summary>
Public Class JobTests

    ''' <summary>A copy of the sample's task folder holding only the files that match pattern.</summary>
    Private Shared Function TaskFolderWith(pattern As String) As String
        ' The folder name is the pattern with "*" removed, so "*_sym.xml" gives
        ' "tnp-task-_sym.xml" and "*.sym" gives "tnp-task-.sym"; each pattern gets its own folder,
        ' and overwriting copies lets a rerun reuse it.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "tnp-task-" & pattern.Replace("*", ""))
        Directory.CreateDirectory(folder)
        ' Only top-level files of the sample task folder that match the pattern are copied, so the
        ' job sees just one of its file kinds.
        For Each f As String In Directory.GetFiles(Path.Combine(Root, "stubs/sample/task"), pattern)
            File.Copy(f, Path.Combine(folder, Path.GetFileName(f)), True)
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Renders the form's own paint handler into a bitmap the size of the client area, so pixels
    ''' can be read without capturing the screen or needing the window in front.
    ''' </summary>
    Private Shared Function Painted(form As x_frmMain) As Bitmap
        Dim picture As New Bitmap(form.ClientSize.Width, form.ClientSize.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            Invoke(form, "OnPaint", New PaintEventArgs(g, form.ClientRectangle))
        End Using
        Return picture
    End Function

    ''' <summary>
    ''' Checks every second column but every row and needs an exact ARGB match; it returns on the
    ''' first hit, so a colour present only in odd columns is not found.
    ''' </summary>
    Private Shared Function HasColour(picture As Bitmap, colour As Color) As Boolean
        For x As Integer = 0 To picture.Width - 1 Step 2
            For y As Integer = 0 To picture.Height - 1
                If picture.GetPixel(x, y).ToArgb() = colour.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' The same three-nest sample in the legacy, XML and .tnp formats must give the same nests;
    ''' only the .tnp job also produces label images.
    ''' </summary>
    <Theory>
    <InlineData("stubs/sample/legacy.ilbl")>
    <InlineData("stubs/sample/xml.ilbl")>
    <InlineData("stubs/sample/job.tnp")>
    Public Sub FileOpenShowsTheJobsNests(jobFile As String)
        OnUi(Sub()
                 Dim form As New x_frmMain
                 form.Show()
                 OpenFile(form, jobFile)
                 Assert.Equal("Touch-n-Print  - " & Path.GetFileName(jobFile), form.Text)
                 Assert.Equal("1: of 3 nests", DirectCast(Member(form, "NestIndexLabel"), Label).Text)
                 Assert.Equal(3, DirectCast(Member(form, "cboNests"), ComboBox).Items.Count)
                 ' Only parts of the nest on screen get a hit region (the repeated-sheet test
                 ' checks this exactly), so nest 1's parts are the clickable ones.
                 Dim nest1 = Drawings(form).Where(Function(d) d.NestId = 1).ToList()
                 Assert.Equal({"PART: PARTA", "PART: PARTB"}, nest1.Select(Function(d) d.PartName))
                 Assert.All(nest1, Sub(d) Assert.NotNull(d.region))
                 ' File > Open remembers the folder of the chosen file, not the file itself.
                 Assert.Equal(Path.Combine(Root, "stubs/sample"), Member(form, "mySettings").OpenFilePath)
                 ' Seven drawings, one label image each; the last PARTA belongs to the copy order
                 ' seen in the multiplier test, and non-.tnp jobs leave every label file Nothing.
                 If jobFile.EndsWith(".tnp") Then
                     Assert.True(File.Exists(Path.Combine(DataFolder, "Labels/SAMPLE/LBL_PARTB.png")))
                     Assert.Equal({"LBL_PARTA.png", "LBL_PARTA.png", "LBL_PARTB.png", "LBL_PARTB.png", "LBL_PARTC.png", "LBL_PARTC.png", "LBL_PARTA.png"}, Drawings(form).Select(Function(d) d.RCIMLabelFile))
                 Else
                     Assert.All(Drawings(form), Sub(d) Assert.Null(d.RCIMLabelFile))
                 End If
             End Sub)
    End Sub

    ''' <summary>Other files are refused; a refused or cancelled File > Open keeps the job on
    ''' screen and its parts print.</summary>
    <Fact>
    Public Sub FileOpenRefusesOtherFiles()
        ' Windows are answered in order: the file dialog is given the text file and the refusal
        ' box is given OK, so said(0) is the dialog's title and said(1) is the message text.
        OnUi(Sub()
                 Dim form = ShowJob(Values("stubs/sample/xml.ilbl"))
                 Dim said = OpenFile(form, "stubs/sample/labels.txt", DialogResult.OK)
                 Assert.Equal("The file you selected is not supported by Touch-n-Print.", said(1))
                 ' A cancelled second File > Open must leave the first job, its nest label and a
                 ' printable part in place.
                 Answering(Sub() ClickMenu(form, "mnuFile_Open"), DialogResult.Cancel)
                 Assert.Equal("1: of 3 nests", DirectCast(Member(form, "NestIndexLabel"), Label).Text)
                 Assert.Single(Printed(Sub() ClickPart(form, 0)))
             End Sub)
    End Sub

    ''' <summary>The XML job builds from the _sym.xml files alone, falls back to the legacy files
    ''' when those are missing, and shows the same sheets as the legacy job; so does a job whose
    ''' VEC files close their last contour with "@".</summary>
    <Fact>
    Public Sub XmlAndLegacyJobsShowTheSameSheets()
        ' Value 0 of the job is its task folder and value 1 its parts folder; each variant changes
        ' one of them and must give the same sheets as the legacy job.
        OnUi(Sub()
                 Dim xmlOnly = Values("stubs/sample/xml.ilbl")
                 xmlOnly(0) = TaskFolderWith("*_sym.xml")
                 Dim symOnly = Values("stubs/sample/xml.ilbl")
                 symOnly(0) = TaskFolderWith("*.sym")
                 Dim closedParts = Values("stubs/sample/xml.ilbl")
                 closedParts(1) = Path.Combine(Path.GetTempPath(), "tnp-parts-closed")
                 Directory.CreateDirectory(closedParts(1))
                 For Each f As String In Directory.GetFiles(Path.Combine(Root, "stubs/sample/parts"))
                     ' Every parts file is rewritten with its trailing whitespace trimmed and a
                     ' final "@" line, which must not change any part's outline.
                     File.WriteAllText(Path.Combine(closedParts(1), Path.GetFileName(f)), File.ReadAllText(f).TrimEnd() & vbLf & "@" & vbLf)
                 Next
                 Dim shown As New List(Of String)
                 For Each vals In {Values("stubs/sample/legacy.ilbl"), xmlOnly, symOnly, closedParts}
                     Dim form = ShowJob(vals)
                     Dim nests = DirectCast(Member(form, "nestArr"), x_frmMain.Nest())
                     ' Each drawing becomes "nest id, outline bounds, sheet size", with the nest
                     ' looked up by its id, and all are joined in drawing order, so both the order
                     ' and the geometry must match.
                     shown.Add(String.Join(";", Drawings(form).Select(Function(d) d.NestId & " " & d.Path.GetBounds().ToString() & " " & nests(CInt(d.NestId)).materialXDIM & "x" & nests(CInt(d.NestId)).materialYDIM)))
                     form.Close()
                 Next
                 Assert.Equal(shown(0), shown(1))
                 Assert.Equal(shown(0), shown(2))
                 Assert.Equal(shown(0), shown(3))
                 ' Worked example: a nest-3 part 12 wide and 24 high at (16, 6) on a 48 by 96
                 ' sheet.
                 Assert.Contains("3 {X=16,Y=6,Width=12,Height=24} 48x96", shown(0))
             End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingANestShowsIt()
        OnUi(Sub()
                 Dim form = ShowJob(Values("stubs/sample/xml.ilbl"))
                 Assert.False(HasColour(Painted(form), Color.Green))
                 ' Set directly so the test can show that changing the nest clears the clicked
                 ' flag.
                 Drawings(form)(0).WasClicked = True
                 ' Index 2 is the third nest, which the label reports as "3: of 3 nests".
                 DirectCast(Member(form, "cboNests"), ComboBox).SelectedIndex = 2
                 Assert.Equal("3: of 3 nests", DirectCast(Member(form, "NestIndexLabel"), Label).Text)
                 Assert.True(HasColour(Painted(form), Color.Green))
                 Assert.False(Drawings(form)(0).WasClicked)
             End Sub)
    End Sub

    <Fact>
    Public Sub HoveringAPartHighlightsIt()
        OnUi(Sub()
                 Dim form = ShowJob(Values("stubs/sample/xml.ilbl"))
                 Dim before = Painted(form)
                 Mouse(form, "MouseMove", PointIn(form, 2))
                 Assert.True(Drawings(form)(2).MouseOver)
                 ' Counts yellow pixels over the whole bitmap, walking n as column n Mod width and
                 ' row n \ width; with 500 before, hovering must give more than 1000.
                 Dim yellow = Function(picture As Bitmap) Enumerable.Range(0, picture.Width * picture.Height).Count(Function(n) picture.GetPixel(n Mod picture.Width, n \ picture.Width).ToArgb() = Color.Yellow.ToArgb())
                 Assert.True(yellow(Painted(form)) > yellow(before) * 2)
                 ' Moving to (1, 1), off every part, must clear the hover flag again.
                 Mouse(form, "MouseMove", New Point(1, 1))
                 Assert.False(Drawings(form)(2).MouseOver)
             End Sub)
    End Sub

    ''' <summary>
    ''' Value 5 of the job toggles showing repeated sheets. With it on, the repeats take nest ids 1
    ''' and 2 and there are three nests; with it off they become 1.1001 and 1.2001 beside nest 1,
    ''' the old nest 3 becomes 2, and two nests remain.
    ''' </summary>
    <Theory>
    <InlineData(True, "1 2 1 2 3 3 3", 3)>
    <InlineData(False, "1 1.1001 1 1.2001 2 2 2", 2)>
    Public Sub RepeatedSheetsAreNestsOfTheirOwnOnlyWhenShown(showRepeated As Boolean, nestIds As String, nestCount As Integer)
        OnUi(Sub()
                 Dim vals = Values("stubs/sample/xml.ilbl")
                 vals(5) = showRepeated.ToString()
                 Dim form = ShowJob(vals)
                 ' Formatting uses the invariant culture so fractional ids read "1.1001" on any
                 ' machine.
                 Assert.Equal(nestIds, String.Join(" ", Drawings(form).Select(Function(d) d.NestId.ToString(Globalization.CultureInfo.InvariantCulture))))
                 Assert.Equal(nestCount, DirectCast(Member(form, "cboNests"), ComboBox).Items.Count)
                 ' Regions exist exactly for NestId = 1, so fractional ids such as 1.1001 get
                 ' none.
                 Assert.All(Drawings(form), Sub(d) Assert.Equal(d.NestId = 1, d.region IsNot Nothing))
             End Sub)
    End Sub

    <Fact>
    Public Sub LabelMultiplierCopiesStayWithTheirPart()
        ' In the legacy job the multiplier copy of PARTC comes right after its original, shares
        ' its very GraphicsPath object, and the next part follows it.
        OnUi(Sub()
                 Dim form = ShowJob(Values("stubs/sample/legacy.ilbl"))
                 Dim original = Drawings(form)(4)
                 Dim copy = Drawings(form)(5)
                 Assert.Equal({"PART: PARTC", "3", "2"}, {copy.PartName, copy.NestId.ToString(), copy.LabelMultiplier.ToString()})
                 Assert.Same(original.Path, copy.Path)
                 Assert.Equal("PART: PARTA", Drawings(form)(6).PartName)
             End Sub)
    End Sub

    ''' <summary>DrawArc (NewBulge) and DrawArc_Old (Bulge2IJ, CalculateTheCenter) draw the arc
    ''' from x1, y1 to x2, y2 about the right centre, through the right side.</summary>
    <Theory>
    <InlineData(1, 0, 0, 1, 0.41421356, 0, 0, 0.70710678, 0.70710678)>
    <InlineData(1, 0, 0, 1, -0.41421356, 1, 1, 0.29289322, 0.29289322)>
    <InlineData(0, 0, 2, 0, 1, 1, 0, 1, -1)>
    <InlineData(0, 0, 2, 0, -1, 1, 0, 1, 1)>
    Public Sub ArcsRunAboutTheirCentre(x1 As Double, y1 As Double, x2 As Double, y2 As Double, bulge As Single, cx As Double, cy As Double, midX As Double, midY As Double)
        ' Both drawers read the same form fields; the path is replaced before each run so the
        ' second drawer starts from an empty path.
        OnUi(Sub()
                 Dim form As New x_frmMain
                 For Each drawer In {"DrawArc", "DrawArc_Old"}
                     SetMember(form, "path", New Drawing2D.GraphicsPath())
                     SetMember(form, "x1", x1)
                     SetMember(form, "y1", y1)
                     SetMember(form, "x2", x2)
                     SetMember(form, "y2", y2)
                     SetMember(form, "bulge1", bulge)
                     Invoke(form, drawer)
                     Dim arc As Drawing2D.GraphicsPath = Member(form, "path")
                     ' Flattening turns the Bézier arc into many points, so every point can be
                     ' checked against the radius within 0.001. Worked case: from (1, 0) to (0, 1)
                     ' with bulge 0.41421356, the tangent of a quarter of 90 degrees, gives a
                     ' quarter circle about (0, 0) through (0.7071, 0.7071).
                     arc.Flatten(Nothing, 0.0001F)
                     Dim points = arc.PathPoints
                     Dim radius As Double = Math.Sqrt((x1 - cx) ^ 2 + (y1 - cy) ^ 2)
                     Assert.All(points, Sub(p) Assert.InRange(Math.Sqrt((p.X - cx) ^ 2 + (p.Y - cy) ^ 2), radius - 0.001, radius + 0.001))
                     Assert.InRange(points.Min(Function(p) Math.Sqrt((p.X - midX) ^ 2 + (p.Y - midY) ^ 2)), 0, 0.01)
                     ' First and last points are checked against x1, y1 and x2, y2 in that order,
                     ' so an arc drawn the other way round fails.
                     Assert.InRange(Math.Abs(points.First().X - x1) + Math.Abs(points.First().Y - y1), 0, 0.001)
                     Assert.InRange(Math.Abs(points.Last().X - x2) + Math.Abs(points.Last().Y - y2), 0, 0.001)
                 Next
             End Sub)
    End Sub

    ''' <summary>
    ''' Value 2 is set to a file that does not exist, or value 1, the parts folder, is pointed at
    ''' the task folder, where PARTA.vec is absent.
    ''' </summary>
    <Theory>
    <InlineData(2, "stubs/sample/missing.txt", "missing.txt")>
    <InlineData(1, "stubs/sample/task", "PARTA.vec")>
    Public Sub AMissingFileIsNamed(valueIndex As Integer, value As String, named As String)
        OnUi(Sub()
                 Dim vals = Values("stubs/sample/xml.ilbl")
                 vals(valueIndex) = value
                 Dim form As New x_frmMain
                 form.ShowMe(vals)
                 ' The missing-file message comes up while the form is being shown, so Show runs
                 ' inside Answering; the single message must name the file and leave the form
                 ' hidden.
                 Dim said = Answering(Sub() form.Show(), DialogResult.OK)
                 Assert.Contains(named, said.Single())
                 Assert.False(form.Visible)
             End Sub)
    End Sub

End Class
