''' <summary>The start through Sub Main, empty and with a job.</summary>
Public Class StartTests

    ''' <summary>Runs Sub Main with these arguments; while its window is up, look is called with it
    ''' and the window is then closed through File > Exit.</summary>
    Private Shared Sub StartAndExit(args() As String, look As Action(Of TouchnPrint.x_frmMain))
        Dim failure As Exception = Nothing
        ' The timer ticks on the message loop that Program.Main runs, 300 ms after start. It stops
        ' itself first, so look runs once.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   Dim form = Application.OpenForms.OfType(Of TouchnPrint.x_frmMain)().Single()
                                   ' An exception from look is kept rather than thrown inside the
                                   ' tick handler, so File > Exit still runs and Main returns.
                                   Try
                                       look(form)
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   ClickMenu(form, "mnuFile_Exit")
                               End Sub
        timer.Start()
        ' Main blocks here until the window closes through the tick handler's Exit click.
        TouchnPrint.Program.Main(args)
        If failure IsNot Nothing Then
            ' ExceptionDispatchInfo rethrows the kept exception with its original stack trace,
            ' after Main has returned.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        End If
    End Sub

    <Fact>
    Public Sub StartsEmptyAndWaitsForAJob()
        OnUi(Sub()
                 Dim menus As String = Nothing
                 Dim said As List(Of String) = Nothing
                 StartAndExit(New String() {},
                              Sub(form)
                                  ' The texts of the top menu items are joined with commas, in
                                  ' menu order.
                                  menus = String.Join(",", DirectCast(Member(form, "menuStrip1"), MenuStrip).Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                                  Assert.Equal("0 of 0 nests", DirectCast(Member(form, "NestIndexLabel"), Label).Text)
                                  said = Answering(Sub()
                                                       ' With no job loaded, a click, Clear and the two
                                                       ' print items are tried; only the print items ask,
                                                       ' each answered Yes.
                                                       Mouse(form, "MouseClick", New Point(200, 150))
                                                       ClickMenu(form, "btnClear")
                                                       ClickMenu(form, "PrintSheetToolStripMenuItem")
                                                       ClickMenu(form, "Print1LabelPerPartToolStripMenuItem")
                                                   End Sub, DialogResult.Yes, DialogResult.Yes)
                              End Sub)
                 Assert.Equal("&File,Print,Help,About", menus)
                 Assert.Equal({"Would you like to print all the labels on the current page?", "Would you like to print 1 label for each distinct part in the current job?"}, said)
                 ' The data folder must exist after a start with no arguments.
                 Assert.True(Directory.Exists(TouchnPrint.Program.tnpDataLocation))
             End Sub)
    End Sub

    <Theory>
    <InlineData("stubs/sample/legacy.ilbl")>
    <InlineData("stubs/sample/xml.ilbl")>
    Public Sub StartsWithAJobGivenOnTheCommandLine(ilbl As String)
        OnUi(Sub()
                 Dim nests As String = Nothing
                 Dim count As Integer
                 Dim labelImages As Boolean = True
                 ' Each argument a string object of its own, as the runtime hands them over.
                 StartAndExit(Values(ilbl).Select(Function(v) String.Copy(v)).ToArray(),
                              Sub(form)
                                  nests = DirectCast(Member(form, "NestIndexLabel"), Label).Text
                                  ' Only drawings that are present and have a Path count toward
                                  ' the expected 7.
                                  count = Drawings(form).Count(Function(d) d IsNot Nothing AndAlso d.Path IsNot Nothing)
                                  labelImages = Member(form, "RCIMLabelingEnabled")
                              End Sub)
                 ' Both the legacy and the XML label files must give the same first nest, the same
                 ' 7 drawings and image labelling turned off.
                 Assert.Equal("1: of 3 nests", nests)
                 Assert.Equal(7, count)
                 Assert.False(labelImages)
             End Sub)
    End Sub

    ''' <summary>Print 1 Label Per Part and part images after a seven-value start of a job whose
    ''' first label's part is on no other label.</summary>
    <Fact>
    Public Sub PrintsOneLabelWithItsImageForEachDistinctPartOfASevenValueStart()
        OnUi(Sub()
                 Dim pdfs As List(Of String) = Nothing
                 ' The seven values are passed as they stand; the third is a file in the tests
                 ' folder whose first label's part appears on no other label.
                 StartAndExit({"stubs/sample/task", "stubs/sample/parts", "tests/TouchnPrint.Tests/FirstPartUnique.txt", "MDF12", "2", "True", "True"},
                              Sub(form) pdfs = Printed(Sub() Answering(Sub() ClickMenu(form, "Print1LabelPerPartToolStripMenuItem"), DialogResult.Yes)))
                 ' One label each is expected for PARTA and PARTC only, sorted so the order of the
                 ' queue does not matter.
                 Assert.Equal({"PARTA", "PARTC"}, pdfs.Select(AddressOf LabelPart).OrderBy(Function(name) name))
                 Assert.All(pdfs, Sub(pdf) Assert.Equal(1, PdfImages(pdf)))
             End Sub)
    End Sub

End Class
