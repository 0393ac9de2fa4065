Imports TouchnPrint

''' <summary>The settings dialog, part details, Help, About and Exit.</summary>
Public Class SettingsTests

    ''' <summary>File > Settings on a main window; inDialog does what the operator does in it.</summary>
    Private Shared Function InSettings(form As x_frmMain, inDialog As Action(Of frmSettings), ParamArray moreAnswers() As Object) As List(Of String)
        ' The dialog action goes first, cast to frmSettings, and the extra answers follow it in
        ' the order given, so later prompts get them after the settings dialog is handled.
        ' Answering's collected messages are returned.
        Dim answers As New List(Of Object) From {New Action(Of Form)(Sub(f) inDialog(DirectCast(f, frmSettings)))}
        answers.AddRange(moreAnswers)
        Return Answering(Sub() ClickMenu(form, "mnuFile_Settings"), answers.ToArray())
    End Function

    <Fact>
    Public Sub OkSavesTheChangedValuesForTheNextStart()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 Dim printers As String = Nothing
                 InSettings(form, Sub(dialog)
                                      ' The printer list is read before any change, as the combo
                                      ' box offers it when the dialog opens.
                                      printers = String.Join(",", DirectCast(Member(dialog, "cboPrinters"), ComboBox).Items.Cast(Of String))
                                      Member(dialog, "txtLabelWidth").Text = "5"
                                      Member(dialog, "txtLabelHeight").Text = "2.5"
                                      ' Choosing optClickedPartAndInJob is expected to be stored
                                      ' as LabelsToPrint "2".
                                      Member(dialog, "optClickedPartAndInJob").PerformClick()
                                      Member(dialog, "cboImageLocations").Text = "Bottom"
                                      Member(dialog, "ShowPrefixesCheckbox").Checked = False
                                      Member(dialog, "chkLabelMulti").Checked = True
                                      Member(dialog, "txtLabelMulti").Text = "3"
                                      Member(dialog, "btnOk").PerformClick()
                                  End Sub)
                 Assert.Contains("PDF", printers.Split(","c))
                 Dim saved As New clsSettings
                 ' A new clsSettings reads what OK stored: the changed values, plus
                 ' EnableDoubleDown False and a threshold of 36 that no step here changes.
                 Assert.Equal({"PDF", "5", "2.5", "2", "Bottom", "False", "True", "3", "False", "36"},
                              {saved.Printer, saved.LabelWidth.ToString(), saved.LabelHeight.ToString(), saved.LabelsToPrint, saved.ImageLocation, saved.ShowPartPrefixes.ToString(), saved.EnableLabelMultiplier.ToString(), saved.LabelMultiplier.ToString(), saved.EnableDoubleDown.ToString(), saved.DoubleDownThreshold.ToString()})
             End Sub)
    End Sub

    <Fact>
    Public Sub AnEmptyBoxFallsBackAndCancelSavesNothing()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 Dim said As List(Of String) = Nothing
                 InSettings(form, Sub(dialog)
                                      Member(dialog, "txtLabelWidth").Text = ""
                                      Member(dialog, "dspFontTextBox").Text = ""
                                      ' Each empty box raises its own message, each answered OK;
                                      ' said keeps the two texts in the order shown, width first.
                                      said = Answering(Sub() Member(dialog, "btnOk").PerformClick(), DialogResult.OK, DialogResult.OK)
                                  End Sub)
                 ' The doubled spaces in the second message are part of the text and must match
                 ' exactly.
                 Assert.Equal({"No value for label width. Using last valid value", "No value for  display font size.  Using last valid value"}, said)
                 ' The stored width stays 3, the last valid value, so the empty box never reached
                 ' storage.
                 Assert.Equal(3D, New clsSettings().LabelWidth)
                 InSettings(form, Sub(dialog)
                                      Member(dialog, "txtLabelHeight").Text = "7"
                                      Member(dialog, "btnCancel").PerformClick()
                                  End Sub)
                 ' Height 7 was typed but Cancel was pressed, so the stored height is still 3.
                 Assert.Equal(3D, New clsSettings().LabelHeight)
             End Sub)
    End Sub

    <Fact>
    Public Sub RestoreDefaultsRefillsTheBoxes()
        OnUi(Sub()
                 ' SaveSetting writes to the Visual Basic per-user store under
                 ' Touch-n-print\UserSettings, giving width 6 and LabelsToPrint "1" before the
                 ' form and dialog load them.
                 SaveSetting("Touch-n-print", "UserSettings", "LabelWidth", "6")
                 SaveSetting("Touch-n-print", "UserSettings", "LabelsToPrint", "1")
                 Dim form As New x_frmMain
                 Dim boxes As String = Nothing
                 InSettings(form, Sub(dialog)
                                      ' Restore Defaults shows one message, answered OK, before
                                      ' the boxes are read.
                                      Answering(Sub() Member(dialog, "btnRestoreDefaults").PerformClick(), DialogResult.OK)
                                      ' The expected result is "3 True": width back to 3, and
                                      ' optClickedPart checked in place of the saved "1" choice.
                                      boxes = Member(dialog, "txtLabelWidth").Text & " " & Member(dialog, "optClickedPart").Checked
                                      ' Cancel closes the dialog without storing the restored
                                      ' values.
                                      Member(dialog, "btnCancel").PerformClick()
                                  End Sub)
                 Assert.Equal("3 True", boxes)
             End Sub)
    End Sub

    ''' <summary>The preview draws the sample label with the date line in a font size with a
    ''' decimal, which the size box takes when typed, dropping what makes no number.</summary>
    <Fact>
    Public Sub PrintPreviewShowsTheSampleLabel()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 Dim pages As Integer = -1
                 Dim dateSize As String = Nothing
                 InSettings(form, Sub(dialog)
                                      Member(dialog, "CheckBoxDateTime").Checked = True
                                      ' The typed "12.5." ends up as "12.5", so the size box drops
                                      ' the second dot.
                                      Member(dialog, "txtDateFS").Text = "12.5."
                                      dateSize = Member(dialog, "txtDateFS").Text
                                      Answering(Sub() Member(dialog, "btnPrintPreview").PerformClick(),
                                                New Action(Of Form)(Sub(preview)
                                                                        Dim control = DirectCast(preview, PrintPreviewDialog).PrintPreviewControl
                                                                        ' page_infos is a private field of the preview
                                                                        ' control, read by name; a Nothing array counts as
                                                                        ' zero pages.
                                                                        Dim info = DirectCast(Member(control, "page_infos"), Printing.PreviewPageInfo())
                                                                        pages = If(info Is Nothing, 0, info.Length)
                                                                        ' Closing the preview returns to the settings
                                                                        ' dialog, so Cancel can run after it.
                                                                        preview.Close()
                                                                    End Sub))
                                      Member(dialog, "btnCancel").PerformClick()
                                  End Sub)
                 Assert.Equal("12.5", dateSize)
                 Assert.Equal(1, pages)
             End Sub)
    End Sub

    <Fact>
    Public Sub LabelHeadersSaveReplacesAndCloseKeepsThem()
        OnUi(Sub()
                 Dim form = ShowJob(Values("stubs/sample/xml.ilbl"))
                 ' CloseButton runs first and must keep the stored LABEL1; ButtonSave then stores
                 ' ORDER. Reversing them would break the first check.
                 For Each button In {"CloseButton", "ButtonSave"}
                     InSettings(form, Sub(dialog)
                                          Answering(Sub() Member(dialog, "labelPrefixButton").PerformClick(),
                                                    New Action(Of Form)(Sub(headers)
                                                                            DirectCast(Member(headers, "TextBoxLabel1"), TextBox).Text = "ORDER"
                                                                            Member(headers, button).PerformClick()
                                                                        End Sub))
                                          ' OK on the settings dialog follows each headers dialog,
                                          ' so only the headers button decides whether ORDER is
                                          ' kept.
                                          Member(dialog, "btnOk").PerformClick()
                                      End Sub)
                     Assert.Equal(If(button = "ButtonSave", "ORDER", "LABEL1"), New clsSettings().LabelHeaders.LabelHeader1)
                 Next
                 ' The label is widened before printing, so the "ORDER: Job 1001" line fits on the
                 ' printed label.
                 DirectCast(Member(form, "mySettings"), clsSettings).LabelWidth = 6
                 Assert.Contains("ORDER: Job 1001", PdfText(Printed(Sub() ClickPart(form, 0)).Single()))
             End Sub)
    End Sub

    <Fact>
    Public Sub HidePrintMenuHidesItNowAndAtTheNextStart()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 form.Show()
                 InSettings(form, Sub(dialog)
                                      Member(dialog, "chkHidePrintMenu").Checked = True
                                      Member(dialog, "btnOk").PerformClick()
                                  End Sub)
                 Assert.False(DirectCast(Member(form, "PrintToolStripMenuItem1"), ToolStripItem).Visible)
                 ' A second form stands for the next start: it must read the saved flag and hide
                 ' Print, while Help stays visible.
                 Dim nextStart As New x_frmMain
                 nextStart.Show()
                 Assert.False(DirectCast(Member(nextStart, "PrintToolStripMenuItem1"), ToolStripItem).Visible)
                 Assert.True(DirectCast(Member(nextStart, "HelpToolStripMenuItem"), ToolStripItem).Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub RightClickShowsThePartsDetailsUntilClickedOrEscaped()
        OnUi(Sub()
                 Dim form = ShowJob(Values("stubs/sample/xml.ilbl"))
                 Dim details As New List(Of String)
                 ' The queue gives the two right-clicks different ways to close the tip: the first
                 ' by OnClick, the second by Escape through OnKeyDown, both called by name.
                 Dim closeBy As New Queue(Of Action(Of Form))({Sub(f) Invoke(f, "OnClick", EventArgs.Empty),
                                                               Sub(f) Invoke(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))})
                 For Each part In {0, 2}
                     Answering(Sub() ClickPart(form, part, MouseButtons.Right),
                               New Action(Of Form)(Sub(tip)
                                                       ' A tip's text is its controls' texts joined by "|",
                                                       ' in control order.
                                                       details.Add(String.Join("|", tip.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                                       closeBy.Dequeue()(tip)
                                                   End Sub))
                 Next
                 ' Drawing 2 shows PARTB. Path.Combine builds the file path with the platform's
                 ' separator, as the tip displays it.
                 Assert.Equal({"PART: PARTA|" & Path.Combine("stubs/sample/parts", "PARTA.vec") & "|QTY: 3",
                               "PART: PARTB|" & Path.Combine("stubs/sample/parts", "PARTB.vec") & "|QTY: 2"}, details)
                 ' Both ways of closing must leave no frmToolTip open.
                 Assert.Empty(Application.OpenForms.OfType(Of frmToolTip))
             End Sub)
    End Sub

    <Fact>
    Public Sub HelpAndAboutHaveWhatTheyShow()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 Dim said = Answering(Sub() ClickMenu(form, "AboutToolStripMenuItem"), DialogResult.OK)
                 ' Only the start of the message is checked, because the build date that follows
                 ' can change.
                 Assert.StartsWith("Touch-N-Print 20XX" & Environment.NewLine & "Version Number: 20XX.0.0.1" & Environment.NewLine & "Build Date: ", said(0))
                 ' Help starts the help file beside the program; opening it is the Windows shell's part.
                 Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(New Uri(GetType(x_frmMain).Assembly.CodeBase).LocalPath), "TouchNPrintHelp.chm")))
             End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheWindowSizeForTheNextStart()
        OnUi(Sub()
                 Dim form As New x_frmMain
                 form.Show()
                 ' The size is set after Show. Close must store it, because the next form is only
                 ' constructed, never shown, and must already have 700 by 520.
                 form.Size = New Size(700, 520)
                 form.Close()
                 Dim nextStart As New x_frmMain
                 Assert.Equal(New Size(700, 520), nextStart.Size)
             End Sub)
    End Sub

End Class
