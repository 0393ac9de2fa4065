' Lets the user view and edit label printing settings held in a clsSettings object. ShowMe stores
' that object and LoadData copies its values into the controls, putting defaults in place of
' values outside fixed ranges, before the modal dialog runs. OK copies the control values back and
' calls SaveSettings, while Cancel only closes. Some handlers write into Settings while the dialog
' is open: the two font size boxes as the user types, and the header sub-dialog when it returns
' OK. Print preview copies the size and image values into Settings, sizes printDocument1's paper
' from the label width and height, and the PrintPage handler draws a sample label with placeholder
' text, an optional image and optional printer-name and date stamps.
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Public Class frmSettings
    Dim me_close As Boolean = False
    Public Structure AppSettings
        Dim test As String
    End Structure

    Private _showPartPrefixes As Boolean = True
    Public Property showPartPrefixes As Boolean
        Get
            Return _showPartPrefixes
        End Get
        Set(value As Boolean)
            _showPartPrefixes = value
        End Set
    End Property

    Private _alignHorizontal As Boolean = False
    Public Property alignHorizontally As Boolean
        Get
            Return _alignHorizontal
        End Get
        Set(value As Boolean)
            _alignHorizontal = value
        End Set
    End Property

    Private _showLabelInfo58 As Boolean = False
    Public Property showLabelInfo58 As Boolean
        Get
            Return _showLabelInfo58
        End Get
        Set(value As Boolean)
            _showLabelInfo58 = value
        End Set
    End Property

    ''' <summary>
    ''' Public flag for the caller to read once the dialog closes; the shown code only resets it to
    ''' False, here and in ShowMe.
    ''' </summary>
    Public RestartApplication As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        RestartApplication = False
    End Sub

    ''' <summary>
    ''' Code for which labels to print: "0", "1" or "2", one per radio button. LoadData sets it from
    ''' Settings, the three Click handlers change it, and btnOk writes it back.
    ''' </summary>
    Private sLabelsToPrint As String = ""
    ''' <summary>
    ''' The settings object given to ShowMe. Every load, save, preview and print step reads or
    ''' writes through this field, so ShowMe must run before any of them.
    ''' </summary>
    Private Settings As clsSettings
    Public Structure CenterOfCircle
        Dim x As Double
        Dim y As Double
    End Structure


    ''' <summary>
    ''' Stores the settings, fills the controls, then blocks in ShowDialog until OK or Cancel closes
    ''' the form. The caller gets control back only after the dialog ends.
    ''' </summary>
    Public Sub ShowMe(ByRef settings As clsSettings)
        Me.Settings = settings
        LoadData()

        RestartApplication = False

        ' The horizontal alignment box only affects printing when LabelInfo58 is on, so it is
        ' enabled from the stored value here. LabelInfo58Check_CheckedChanged keeps it in step
        ' after that.
        If settings.ShowLabelInfo58 = True Then
            AlignHorizontalCheck.Enabled = True
        Else
            AlignHorizontalCheck.Enabled = False
        End If

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies every stored value into its control. Values outside their allowed range are shown as
    ''' a default rather than as stored, so the user sees a usable value and OK saves that default.
    ''' btnRestoreDefaults_Click runs this again after resetting Settings.
    ''' </summary>
    Private Sub LoadData()
        ' Any code other than "0", "1" or "2", including an empty string, falls back to "0".
        If Settings.LabelsToPrint = "0" Or Settings.LabelsToPrint = "1" Or Settings.LabelsToPrint = "2" Then
            sLabelsToPrint = Settings.LabelsToPrint
        Else
            sLabelsToPrint = "0"
        End If

        ' Only the radio button is checked here. sLabelsToPrint was already set above, because the
        ' Click handlers do not run when Checked is set from code.
        If (sLabelsToPrint = "0") Then
            optClickedPart.Checked = True
        ElseIf (sLabelsToPrint = "1") Then
            optClickedPartAndInNest.Checked = True
        ElseIf (sLabelsToPrint = "2") Then
            optClickedPartAndInJob.Checked = True
        End If

        ' Width and height must lie from 0.5 to 20.0. A stored height of 25 or 0.2 shows as 3.0.
        If Settings.LabelHeight > 20.0 Or Settings.LabelHeight < 0.5 Then
            txtLabelHeight.Text = 3.0
        Else
            txtLabelHeight.Text = Settings.LabelHeight
        End If

        If Settings.LabelWidth > 20.0 Or Settings.LabelWidth < 0.5 Then
            txtLabelWidth.Text = 3.0
        Else
            txtLabelWidth.Text = Settings.LabelWidth
        End If

        ' Fonts must be 4 to 72, image scale 25 to 300 and the X offset -1000 to 1000. Outside
        ' those ranges the defaults are 10, 100 and 0.
        If Settings.FontSize > 72 Or Settings.FontSize < 4 Then
            ' txtDateFS is filled again further down from ShowDateTimeFontSize, so that later
            ' value is the one left in the box. Setting the text also raises
            ' txtFontSize_TextChanged, which writes a valid size into Settings.FontSize.
            txtDateFS.Text = 10
        Else
            txtDateFS.Text = Settings.FontSize
        End If

        If Settings.ImageScale > 300 Or Settings.ImageScale < 25 Then
            txtImageScale.Value = 100
        Else
            txtImageScale.Value = Settings.ImageScale
        End If

        If Settings.DisplayFontSize > 72 Or Settings.DisplayFontSize < 4 Then
            dspFontTextBox.Text = 10
        Else
            ' Setting this text raises dspFontTextBox_TextChanged, which writes the value straight
            ' back into Settings.DisplayFontSize.
            dspFontTextBox.Text = Settings.DisplayFontSize
        End If

        If Settings.WMFImageOffsetX > 1000 Or Settings.WMFImageOffsetX < -1000 Then
            ImageOffsetX.Value = 0
        Else
            ImageOffsetX.Value = Settings.WMFImageOffsetX
        End If

        ' Label Prefixes
        If (Settings.ShowPartPrefixes = 0 Or Settings.ShowPartPrefixes = 1) Then
            ' 0 and 1 give off and on. Any other stored value turns the box on. The alignment and
            ' LabelInfo58 boxes below follow the same rule.
            ShowPrefixesCheckbox.Checked = Settings.ShowPartPrefixes
        Else
            ShowPrefixesCheckbox.Checked = True
        End If

        ' AlignHorizontal
        If (Settings.AlignHorizontal = 0 Or Settings.AlignHorizontal = 1) Then
            AlignHorizontalCheck.Checked = Settings.AlignHorizontal
        Else
            AlignHorizontalCheck.Checked = True
        End If

        ' ShowLabelInfo58
        If (Settings.ShowLabelInfo58 = 0 Or Settings.ShowLabelInfo58 = 1) Then
            LabelInfo58Check.Checked = Settings.ShowLabelInfo58
        Else
            LabelInfo58Check.Checked = True
        End If

        ' The list is cleared first because LoadData also runs after Restore Defaults, and the
        ' printer names would otherwise be added a second time.
        cboPrinters.Items.Clear()
        Dim sPrinter As String
        ' InstalledPrinters yields the name of each printer installed on this machine.
        For Each sPrinter In PrinterSettings.InstalledPrinters

            cboPrinters.Items.Add(sPrinter)
        Next

        ' Text is set directly, so a stored printer name that is no longer installed still shows
        ' and is saved again on OK.
        cboPrinters.Text = Settings.Printer

        cboImageLocations.Items.Clear()
        ' Only two locations are offered. PrintPage tests for "Bottom" and places the image for
        ' any other text as it does for "Right".
        cboImageLocations.Items.Add("Bottom")
        cboImageLocations.Items.Add("Right")

        cboImageLocations.Text = Settings.ImageLocation

        chkHidePrintMenu.Checked = Settings.HidePrintMenu

        ' Datetime Label
        CheckBoxDateTime.Checked = Settings.ShowDateTimeLabel
        ' The position and size boxes are enabled only while their stamp is turned on.
        ' CheckBoxDateTime_CheckedChanged applies the same rule when the user changes the box, and
        ' the printer-name boxes below do the same.
        txtDateX.Enabled = Settings.ShowDateTimeLabel
        txtDateY.Enabled = Settings.ShowDateTimeLabel
        txtDateFS.Enabled = Settings.ShowDateTimeLabel

        txtDateX.Text = Settings.ShowDateTimeX
        txtDateY.Text = Settings.ShowDateTimeY
        txtDateFS.Text = Settings.ShowDateTimeFontSize

        ' Printer Name Label
        CheckBoxPrinter.Checked = Settings.ShowPrinterNameLabel
        txtPrintX.Enabled = Settings.ShowPrinterNameLabel
        txtPrintY.Enabled = Settings.ShowPrinterNameLabel
        txtPrintFS.Enabled = Settings.ShowPrinterNameLabel

        txtPrintX.Text = Settings.ShowPrinterNameX
        txtPrintY.Text = Settings.ShowPrinterNameY
        txtPrintFS.Text = Settings.ShowPrinterNameFontSize

        ' Label Multiplier
        chkLabelMulti.Checked = Settings.EnableLabelMultiplier
        txtLabelMulti.Text = Settings.LabelMultiplier

        chkDoubleDown.Checked = Settings.EnableDoubleDown
        txtDoubleDown.Text = Settings.DoubleDownThreshold

        ' The double-down group is usable only when the label multiplier is on. The inner controls
        ' follow the double-down box, and the same two rules run again in the CheckedChanged
        ' handlers.
        If chkLabelMulti.Checked = True Then
            gbDoubleDown.Enabled = True
        Else
            gbDoubleDown.Enabled = False
        End If

        If chkDoubleDown.Checked = True Then
            txtDoubleDown.Enabled = True
            lblDoubleDownOrientation.Enabled = True
            rbDoubleDownX.Enabled = True
            rbDoubleDownY.Enabled = True
        Else
            txtDoubleDown.Enabled = False
            lblDoubleDownOrientation.Enabled = False
            rbDoubleDownX.Enabled = False
            rbDoubleDownY.Enabled = False
        End If

        Debug.Print(Settings.DoubleDownOrientation)
        ' 0 selects X and any other value selects Y. btnOk writes the choice back as 0 or 1.
        If Settings.DoubleDownOrientation = 0 Then
            rbDoubleDownX.Checked = True
        Else
            rbDoubleDownY.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Copies each control into Settings, saves, then closes. Empty text boxes fall back to fixed
    ''' values (3 inches, font 10, location "Right") and show a message. Non-empty text is converted
    ''' as it stands.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Settings.Printer = cboPrinters.Text
        ' sLabelsToPrint is used rather than reading the radio buttons, because it was kept
        ' current by LoadData and the Click handlers.
        Settings.LabelsToPrint = sLabelsToPrint
        Settings.ImageScale = txtImageScale.Value
        Settings.WMFImageOffsetX = ImageOffsetX.Value

        If txtLabelWidth.Text = "" Then
            Settings.LabelWidth = 3
            MsgBox("No value for label width. Using last valid value")
        Else
            Settings.LabelWidth = Convert.ToDecimal(txtLabelWidth.Text)
        End If

        If txtLabelHeight.Text = "" Then
            Settings.LabelHeight = 3
            MsgBox("No value for label height.  Using last valid value")
        Else
            Settings.LabelHeight = Convert.ToDecimal(txtLabelHeight.Text)
        End If

        If txtDateFS.Text = "" Then
            Settings.FontSize = 10
            MsgBox("No value for font size.  Using last valid value")
        Else
            ' txtDateFS feeds both Settings.FontSize here and ShowDateTimeFontSize below, so the
            ' label font and the date stamp font are set from one box.
            Settings.FontSize = Convert.ToSingle(txtDateFS.Text)
        End If

        If dspFontTextBox.Text = "" Then
            Settings.DisplayFontSize = 10
            MsgBox("No value for  display font size.  Using last valid value")
        Else
            Settings.DisplayFontSize = Convert.ToInt32(dspFontTextBox.Text)
        End If

        If cboImageLocations.Text = "" Then
            Settings.ImageLocation = "Right"
            MsgBox("No value for image location.  Using last valid value")
        Else
            Settings.ImageLocation = cboImageLocations.Text
        End If

        If ShowPrefixesCheckbox.Checked = True Then
            Settings.ShowPartPrefixes = True
        Else
            Settings.ShowPartPrefixes = False
        End If

        If LabelInfo58Check.Checked = True Then
            Settings.ShowLabelInfo58 = True
        Else
            Settings.ShowLabelInfo58 = False
        End If

        If AlignHorizontalCheck.Checked = True Then
            Settings.AlignHorizontal = True
        Else
            Settings.AlignHorizontal = False
        End If

        If chkHidePrintMenu.Checked = True Then
            Settings.HidePrintMenu = True
        Else
            Settings.HidePrintMenu = False
        End If

        ' Set DateTime Label and Print Name Label
        Settings.ShowDateTimeLabel = CheckBoxDateTime.Checked
        ' The stamp coordinates and font sizes are stored as the text typed in the boxes, with no
        ' range check.
        Settings.ShowDateTimeX = txtDateX.Text
        Settings.ShowDateTimeY = txtDateY.Text
        Settings.ShowDateTimeFontSize = txtDateFS.Text

        Settings.ShowPrinterNameLabel = CheckBoxPrinter.Checked
        Settings.ShowPrinterNameX = txtPrintX.Text
        Settings.ShowPrinterNameY = txtPrintY.Text
        Settings.ShowPrinterNameFontSize = txtPrintFS.Text

        ' Set LabelMultiplier and DoubleDown
        Settings.EnableLabelMultiplier = chkLabelMulti.Checked
        Settings.LabelMultiplier = txtLabelMulti.Text

        Settings.EnableDoubleDown = chkDoubleDown.Checked
        Settings.DoubleDownThreshold = txtDoubleDown.Text

        If rbDoubleDownX.Checked Then
            Settings.DoubleDownOrientation = 0
        Else
            Settings.DoubleDownOrientation = 1
        End If

        ' Saving happens before Close, so the stored settings are updated even though the caller
        ' only regains control when the dialog has closed.
        Settings.SaveSettings()
        Close()
    End Sub

    ''' <summary>
    ''' Closes without calling SaveSettings. Values the font handlers or the header dialog have
    ''' already written into Settings are left as they are, not restored.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        me_close = True
        Close()
    End Sub

#Region "Label Setting Settings"

    ''' <summary>
    ''' These use Click rather than CheckedChanged, so only a user click updates the code. LoadData
    ''' sets the code itself when it checks a button.
    ''' </summary>
    Private Sub optClickedPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optClickedPart.Click
        sLabelsToPrint = "0"
    End Sub

    Private Sub optClickedPartAndInNest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optClickedPartAndInNest.Click
        sLabelsToPrint = "1"
    End Sub

    Private Sub optClickedPartAndInJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optClickedPartAndInJob.Click
        sLabelsToPrint = "2"
    End Sub

    ''' <summary>
    ''' Strips everything but digits, then accepts values from 1 to 99. An accepted value goes
    ''' straight into Settings.DisplayFontSize and the cleaned text is written back. Otherwise the
    ''' last character is dropped: "150" becomes "15", which the re-raised event then accepts, and
    ''' "0" becomes empty, which is ignored.
    ''' </summary>
    Private Sub dspFontTextBox_TextChanged(sender As Object, e As EventArgs) Handles dspFontTextBox.TextChanged
        Dim sNewText As String
        sNewText = System.Text.RegularExpressions.Regex.Replace(dspFontTextBox.Text, "[^0-9]", "")

        ' Ensure sNewText is not empty
        If Not String.IsNullOrEmpty(sNewText) Then
            If Convert.ToInt32(sNewText) < 100 And Convert.ToInt32(sNewText) > 0 Then
                Settings.DisplayFontSize = Convert.ToUInt16(sNewText)
                dspFontTextBox.Text = sNewText
            Else
                dspFontTextBox.Text = sNewText.Remove(sNewText.Length - 1, 1)
            End If
        End If
    End Sub

#End Region

#Region "Printing"
    ''' <summary>
    ''' Settings are reset and the controls reloaded, but nothing is saved until OK, and Cancel does
    ''' not undo the reset in Settings.
    ''' </summary>
    Private Sub btnRestoreDefaults_Click(sender As Object, e As EventArgs) Handles btnRestoreDefaults.Click
        Settings.RestoreDefaults()
        LoadData()
    End Sub

    ''' <summary>
    ''' Same pattern for the date font size, but dots are kept and the range is above 0 and below
    ''' 100. So "12.5" is accepted, "100" drops to "10", and text that is no number, such as "." or
    ''' "12.5.", loses its last character too.
    ''' </summary>
    Private Sub txtFontSize_TextChanged(sender As Object, e As EventArgs) Handles txtDateFS.TextChanged
        Dim sNewText As String
        Dim size As Single
        sNewText = System.Text.RegularExpressions.Regex.Replace(txtDateFS.Text, "[^0-9.]", "")

        ' Ensure sNewText is not empty
        If Not String.IsNullOrEmpty(sNewText) Then
            If Single.TryParse(sNewText, size) AndAlso size < 100 And size > 0 Then
                ' An accepted value goes into Settings.FontSize at once. PrintPage uses that size
                ' for all label text, not only for the date stamp.
                Settings.FontSize = size
                txtDateFS.Text = sNewText
            Else
                txtDateFS.Text = sNewText.Remove(sNewText.Length - 1, 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the same size, font and image values as OK into Settings, but does not save them,
    ''' then previews one page. The values stay in Settings even if the dialog is later cancelled.
    ''' </summary>
    Private Sub PrintPreview_Click(sender As Object, e As EventArgs) Handles btnPrintPreview.Click
        Settings.Printer = cboPrinters.Text
        Settings.ImageScale = txtImageScale.Value
        Settings.WMFImageOffsetX = ImageOffsetX.Value

        If txtLabelWidth.Text = "" Then
            Settings.LabelWidth = 3
            MsgBox("No value for label width. Using last valid value")
        Else
            Settings.LabelWidth = Convert.ToDecimal(txtLabelWidth.Text)
        End If

        If txtLabelHeight.Text = "" Then
            Settings.LabelHeight = 3
            MsgBox("No value for label height.  Using last valid value")
        Else
            Settings.LabelHeight = Convert.ToDecimal(txtLabelHeight.Text)
        End If

        If txtDateFS.Text = "" Then
            Settings.FontSize = 10
            MsgBox("No value for font size.  Using last valid value")
        Else
            ' Single.Parse is used here, while OK uses Convert.ToSingle on the same box.
            Settings.FontSize = Single.Parse(txtDateFS.Text)
        End If

        If dspFontTextBox.Text = "" Then
            Settings.DisplayFontSize = 10
            MsgBox("No value for  display font size.  Using last valid value")
        Else
            Settings.DisplayFontSize = Convert.ToInt32(dspFontTextBox.Text)
        End If

        If cboImageLocations.Text = "" Then
            Settings.ImageLocation = "Right"
            MsgBox("No value for image location.  Using last valid value")
        Else
            Settings.ImageLocation = cboImageLocations.Text
        End If

        Dim labelWidth As Integer
        Dim labelHeight As Integer

        ' Settings holds inches and PaperSize takes hundredths, so 3.25 inches becomes 325. CInt
        ' rounds halves to even, so 2.345 gives 234.
        labelWidth = CInt(Convert.ToDouble(Settings.LabelWidth) * 100)
        labelHeight = CInt(Convert.ToDouble(Settings.LabelHeight) * 100)

        printDocument1.DefaultPageSettings.PaperSize = New PaperSize("PageSize", labelWidth, labelHeight) '100ths of an inch
        printDocument1.DocumentName = "PART"

        ' The preview dialog renders printDocument1 by raising its PrintPage event, and it is
        ' disposed once its modal run ends.
        Dim dlg As New PrintPreviewDialog()
        dlg.Document = printDocument1
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one sample label from top to bottom. The five field lines come first, then the header
    ''' rows, then the image and the optional stamps. Which layout is drawn depends on the
    ''' LabelInfo58, alignment and prefix check boxes at the moment of drawing, not on the saved
    ''' settings.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles printDocument1.PrintPage
        ' Each row moves startY down by FontSize plus a quarter of it. startY is an Integer, so
        ' the sum is rounded: with FontSize 10 the step is 12.5, and 10 becomes 22, then 34, then
        ' 46.
        Dim font0 As Font = New Font(FontFamily.GenericSansSerif, Settings.FontSize)
        Dim startY As Integer = 10
        Dim labelImagePath = "C:\Program Files\Example Software\Touch-n-Print\dummy.wmf"

        ' Information for included vector information
        Dim startPoint0 As Point
        Dim startPoint1 As Point
        Dim startPoint2 As Point
        Dim startPoint3 As Point
        Dim startPoint4 As Point
        Dim startPoint5 As Point
        Dim startPoint6 As Point
        Dim startPoint7 As Point
        Dim startPoint9 As Point
        Dim startPoint10 As Point
        Dim startPoint11 As Point
        Dim startPoint12 As Point
        Dim startPoint13 As Point
        Dim startPoint14 As Point
        Dim startPoint15 As Point
        Dim startPoint16 As Point
        Dim startPoint18 As Point
        Dim startPoint19 As Point
        Dim startPoint20 As Point
        Dim startPoint21 As Point
        Dim startPoint22 As Point
        Dim startPoint23 As Point
        Dim startPoint24 As Point
        Dim startPoint25 As Point
        Dim startPoint27 As Point
        Dim startPoint28 As Point
        Dim startPoint29 As Point
        Dim startPoint30 As Point
        Dim startPoint31 As Point
        Dim startPoint32 As Point
        Dim startPoint33 As Point
        Dim startPoint34 As Point
        Dim startPoint36 As Point
        Dim startPoint37 As Point
        Dim startPoint38 As Point
        Dim startPoint39 As Point
        Dim startPoint40 As Point
        Dim startPoint41 As Point
        Dim startPoint42 As Point
        ' Each of the six layout branches sets imageStartPoint to the row below its last text
        ' line. A "Bottom" image is drawn from that y.
        Dim labelStartPoint As Point
        Dim imageStartPoint As Point

        ' There are three layouts. LabelInfo58 with horizontal alignment gives eight headers in
        ' four rows of two columns. LabelInfo58 alone gives eight headers stacked. Without
        ' LabelInfo58, four headers are stacked. In each layout the prefix box chooses between
        ' header names with sample text and fixed placeholder strings.
        If (LabelInfo58Check.Checked = True) Then
            If (AlignHorizontalCheck.Checked = True) Then

                If (ShowPrefixesCheckbox.Checked = True) Then
                    e.Graphics.DrawString("PART: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("DESC: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("QTY: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("NEST ID: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("MATERIAL#: X", font0, Brushes.Black, 0, startY)

                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    ' With "Right" the header rows move down by two extra steps. Only the two
                    ' horizontal branches do this.
                    If Settings.ImageLocation = "Right" Then
                        startY += Settings.FontSize + Settings.FontSize / 4
                        startY += Settings.FontSize + Settings.FontSize / 4
                    End If

                    ' Odd headers go at x 0 and even headers at half the page width on the same
                    ' row. Each pair then advances startY once. On a 300 wide page, header 2 sits
                    ' at x 150 level with header 1.
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader1 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startPoint0 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader2 + ": ABCDEFGHIJK", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint0.Y)
                    startPoint1 = New Point(0, startY)

                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader3 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startPoint2 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader4 + ": ABCDEFGHIJK", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint1.Y)
                    startPoint3 = New Point(0, startY)

                    startPoint4 = New Point(e.PageBounds.Width * 0.5, startY)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader5 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startPoint4.Y)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint5 = New Point(e.PageBounds.Width * 0.5, startPoint4.Y)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader6 + ": ABCDEFGHIJK", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint5.Y)

                    startPoint6 = New Point(e.PageBounds.Width * 0.5, startY)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader7 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startPoint6.Y)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint7 = New Point(e.PageBounds.Width * 0.5, startPoint6.Y)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader8 + ": ABCDEFGHIJK", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint7.Y)
                    imageStartPoint = New Point(0, startY)
                Else
                    e.Graphics.DrawString("PART", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("DESC", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("QTY", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("NESTID", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("MATERIAL", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    If Settings.ImageLocation = "Right" Then
                        startY += Settings.FontSize + Settings.FontSize / 4
                        startY += Settings.FontSize + Settings.FontSize / 4
                    End If
                    ' Fixed placeholders stand in for the header names when prefixes are off. They
                    ' are paired into columns exactly as in the branch above.
                    e.Graphics.DrawString("LABEL1GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startPoint9 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString("LABEL2GHIJKLMNOPQRST", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint9.Y)
                    startPoint10 = New Point(0, startY)
                    e.Graphics.DrawString("LABEL3GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startPoint11 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString("LABEL4GHIJKLMNOPQRST", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint10.Y)
                    startPoint12 = New Point(0, startY)

                    startPoint13 = New Point(e.PageBounds.Width * 0.5, startY)
                    e.Graphics.DrawString("LABEL5GHIJKLMNOPQRST", font0, Brushes.Black, 0, startPoint13.Y)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint14 = New Point(e.PageBounds.Width * 0.5, startPoint13.Y)
                    e.Graphics.DrawString("LABEL6GHIJKLMNOPQRST", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint14.Y)

                    startPoint15 = New Point(e.PageBounds.Width * 0.5, startY)
                    e.Graphics.DrawString("LABEL7GHIJKLMNOPQRST", font0, Brushes.Black, 0, startPoint15.Y)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint16 = New Point(e.PageBounds.Width * 0.5, startPoint15.Y)
                    e.Graphics.DrawString("LABEL8GHIJKLMNOPQRST", font0, Brushes.Black, e.PageBounds.Width * 0.5, startPoint16.Y)
                    imageStartPoint = New Point(0, startY)

                End If
            Else
                If (ShowPrefixesCheckbox.Checked = True) Then
                    e.Graphics.DrawString("PART: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("DESC: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("QTY: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("NEST ID: X", font0, Brushes.Black, 0, startY)
                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    e.Graphics.DrawString("MATERIAL#: X", font0, Brushes.Black, 0, startY)

                    startY += (Settings.FontSize + Settings.FontSize / 4)
                    ' Eight headers, each drawn at the current startY and one step below the last.
                    ' The startPoint values set alongside do not change where anything is drawn.
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader1 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startPoint18 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader2 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startPoint19 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader3 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startPoint20 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader4 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startPoint21 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint22 = New Point(0, startY)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader5 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint23 = New Point(0, startPoint22.Y)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader6 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint24 = New Point(0, startY)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader7 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint25 = New Point(0, startPoint24.Y)
                    e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader8 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    imageStartPoint = New Point(0, startY)
                Else
                    e.Graphics.DrawString("PART", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("DESC", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("QTY", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("NESTID", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    e.Graphics.DrawString("MATERIAL", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4
                    ' The no-prefix vertical layout draws eight placeholders one under another,
                    ' without the extra "Right" offset.
                    e.Graphics.DrawString("LABEL1GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startPoint27 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString("LABEL2GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startPoint28 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString("LABEL3GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startPoint29 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    e.Graphics.DrawString("LABEL4GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startPoint30 = New Point(0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint31 = New Point(e.PageBounds.Width * 0.5, startY)
                    e.Graphics.DrawString("LABEL5GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint32 = New Point(e.PageBounds.Width * 0.5, startPoint31.Y)
                    e.Graphics.DrawString("LABEL6GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint33 = New Point(e.PageBounds.Width * 0.5, startY)
                    e.Graphics.DrawString("LABEL7GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    startPoint34 = New Point(e.PageBounds.Width * 0.5, startPoint33.Y)
                    e.Graphics.DrawString("LABEL8GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                    startY += Settings.FontSize + Settings.FontSize / 4

                    imageStartPoint = New Point(0, startY)
                End If
            End If

        Else
            ' Without LabelInfo58 only four header rows follow the five field lines.
            If (ShowPrefixesCheckbox.Checked = True) Then
                e.Graphics.DrawString("PART: X", font0, Brushes.Black, 0, startY)
                startY += (Settings.FontSize + Settings.FontSize / 4)
                e.Graphics.DrawString("DESC: X", font0, Brushes.Black, 0, startY)
                startY += (Settings.FontSize + Settings.FontSize / 4)
                e.Graphics.DrawString("QTY: X", font0, Brushes.Black, 0, startY)
                startY += (Settings.FontSize + Settings.FontSize / 4)
                e.Graphics.DrawString("NEST ID: X", font0, Brushes.Black, 0, startY)
                startY += (Settings.FontSize + Settings.FontSize / 4)
                e.Graphics.DrawString("MATERIAL#: X", font0, Brushes.Black, 0, startY)

                startY += (Settings.FontSize + Settings.FontSize / 4)
                e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader1 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                startPoint36 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader2 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                startPoint37 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader3 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                startPoint38 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                e.Graphics.DrawString(Settings.LabelHeaders.LabelHeader4 + ": ABCDEFGHIJK", font0, Brushes.Black, 0, startY)
                labelStartPoint = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4
                imageStartPoint = New Point(0, startY)
            Else
                e.Graphics.DrawString("PART", font0, Brushes.Black, 0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4
                e.Graphics.DrawString("DESC", font0, Brushes.Black, 0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4
                e.Graphics.DrawString("QTY", font0, Brushes.Black, 0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4
                e.Graphics.DrawString("NESTID", font0, Brushes.Black, 0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4
                e.Graphics.DrawString("MATERIAL", font0, Brushes.Black, 0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4
                e.Graphics.DrawString("LABEL1GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                startPoint39 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                e.Graphics.DrawString("LABEL2GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                startPoint40 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                e.Graphics.DrawString("LABEL3GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                startPoint41 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                e.Graphics.DrawString("LABEL4GHIJKLMNOPQRST", font0, Brushes.Black, 0, startY)
                startPoint42 = New Point(0, startY)
                startY += Settings.FontSize + Settings.FontSize / 4

                imageStartPoint = New Point(0, startY)
            End If

        End If

        ' The image is loaded only if the fixed path exists. Without the file, the label is drawn
        ' with text and stamps only.
        Dim imageURL As String = labelImagePath

        Dim aspectRatio As Single
        Dim scaledSize As ImageDimensions

        If System.IO.File.Exists(imageURL) Then
            Dim img As Image = Image.FromFile(imageURL)

            ' Only the aspect ratio is used here: width over height of the image fitted to 100
            ' units. A 400 by 200 image gives 100 by 50 and aspectRatio 2.
            scaledSize = Me.GetScaledImageSize(img, 100)
            aspectRatio = scaledSize.Width / scaledSize.Height

            ' The image is half the page width times ImageScale percent, and its height follows
            ' from the aspect ratio. On a 300 wide page at 100% with aspect ratio 2, it is drawn 150 by
            ' 75. "Bottom" places it after the text at x = WMFImageOffsetX. Any other location
            ' places it at half the page width plus the offset, 5 from the top.
            If Settings.ImageLocation = "Bottom" Then
                e.Graphics.DrawImage(img, Settings.WMFImageOffsetX, imageStartPoint.Y, CSng(e.PageBounds.Width * 0.5 * Settings.ImageScale / 100), CSng(e.PageBounds.Width * 0.5 / aspectRatio * Settings.ImageScale / 100))
            Else
                e.Graphics.DrawImage(img, CSng(e.PageBounds.Width * 0.5 + Settings.WMFImageOffsetX), 5, CSng(e.PageBounds.Width * 0.5 * Settings.ImageScale / 100), CSng(e.PageBounds.Width * 0.5 / aspectRatio * Settings.ImageScale / 100))
            End If
            ' The image is disposed right after drawing, which releases the file that
            ' Image.FromFile opened.
            img.Dispose()
        End If

        ' X, Y and the font size come straight from the text boxes. CSng and Convert.ToSingle
        ' throw on empty or non-numeric text while the box is checked.
        If CheckBoxPrinter.Checked = True Then
            Dim fontPrinterName As Font = New Font(FontFamily.GenericSansSerif, Convert.ToSingle(txtPrintFS.Text))
            e.Graphics.DrawString(Settings.Printer, fontPrinterName, Brushes.Black, CSng(txtPrintX.Text), CSng(txtPrintY.Text))
        End If

        If CheckBoxDateTime.Checked = True Then
            Dim fontDateTime As Font = New Font(FontFamily.GenericSansSerif, Convert.ToSingle(txtDateFS.Text))
            ' DateTime.Now is converted to text in the current culture format. It is placed at the
            ' typed X and Y with the txtDateFS size.
            e.Graphics.DrawString(DateTime.Now, fontDateTime, Brushes.Black, CSng(txtDateX.Text), CSng(txtDateY.Text))
        End If
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Width and height pair returned by GetScaledImageSize.
    ''' </summary>
    Private Structure ImageDimensions
        Public Width As Integer
        Public Height As Integer
    End Structure

    ''' <summary>
    ''' Fits the image into a square of psScaleFactor units by dividing both sides by the larger
    ''' side over the factor. A 150 wide, 300 tall image with factor 100 gives scale 3 and a result
    ''' of 50 by 100. The Integer results are rounded from the Decimal quotients.
    ''' </summary>
    Private Function GetScaledImageSize(ByVal psImage As Image, ByVal psScaleFactor As Integer) As ImageDimensions
        Dim l_dHeight, l_dWidth As Integer
        Dim l_dimImageSize As ImageDimensions
        Dim l_dblScale As Decimal

        l_dimImageSize = New ImageDimensions

        'get original dimensions
        l_dHeight = psImage.Height
        l_dWidth = psImage.Width

        If l_dHeight >= l_dWidth Then
            l_dblScale = l_dHeight / psScaleFactor
        Else
            l_dblScale = l_dWidth / psScaleFactor
        End If

        'scale dimensions
        l_dimImageSize.Height = l_dHeight / l_dblScale
        l_dimImageSize.Width = l_dWidth / l_dblScale

        Return l_dimImageSize
    End Function

    ''' <summary>
    ''' WithEvents lets PrintDocument1_PrintPage attach through Handles. The one document is reused
    ''' for each preview, with its paper size replaced each time.
    ''' </summary>
    Friend WithEvents printDocument1 As New PrintDocument()
#End Region

#Region "Label Info58 Settings"
    ''' <summary>
    ''' Horizontal alignment only changes the LabelInfo58 layouts in PrintPage, so its box is usable
    ''' only while LabelInfo58 is checked.
    ''' </summary>
    Private Sub LabelInfo58Check_CheckedChanged(sender As Object, e As EventArgs) Handles LabelInfo58Check.CheckedChanged
        If sender.checked = True Then
            AlignHorizontalCheck.Enabled = True
        Else
            AlignHorizontalCheck.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the header editor with the current headers and takes its result only on OK. The new
    ''' headers go straight into Settings, so they appear in the next preview even before OK on this
    ''' form.
    ''' </summary>
    Private Sub labelPrefixButton_Click(sender As Object, e As EventArgs) Handles labelPrefixButton.Click
        Dim frm As New frmLabelHeaders
        If frm.ShowDialog(Settings.LabelHeaders) = DialogResult.OK Then
            Settings.LabelHeaders = frm.GetLabelHeaders
        End If
    End Sub
#End Region

#Region "Additional Info"
    Private Sub CheckBoxDateTime_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDateTime.CheckedChanged
        txtDateX.Enabled = CheckBoxDateTime.Checked
        txtDateY.Enabled = CheckBoxDateTime.Checked
        txtDateFS.Enabled = CheckBoxDateTime.Checked
    End Sub

    Private Sub CheckBoxPrinter_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxPrinter.CheckedChanged
        txtPrintX.Enabled = CheckBoxPrinter.Checked
        txtPrintY.Enabled = CheckBoxPrinter.Checked
        txtPrintFS.Enabled = CheckBoxPrinter.Checked
    End Sub
#End Region

#Region "Label Multi and Double Down"
    ''' <summary>
    ''' Disabling the group box also disables the double-down controls inside it, whatever their own
    ''' enabled state.
    ''' </summary>
    Private Sub chkLabelMulti_CheckedChanged(sender As Object, e As EventArgs) Handles chkLabelMulti.CheckedChanged
        If chkLabelMulti.Checked = True Then
            gbDoubleDown.Enabled = True
        Else
            gbDoubleDown.Enabled = False
        End If
    End Sub

    Private Sub chkDoubleDown_CheckedChanged(sender As Object, e As EventArgs) Handles chkDoubleDown.CheckedChanged
        If chkDoubleDown.Checked = True Then
            txtDoubleDown.Enabled = True
            lblDoubleDownOrientation.Enabled = True
            rbDoubleDownX.Enabled = True
            rbDoubleDownY.Enabled = True
        Else
            txtDoubleDown.Enabled = False
            lblDoubleDownOrientation.Enabled = False
            rbDoubleDownX.Enabled = False
            rbDoubleDownY.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Clearing the other button in each handler ensures the X and Y choices are never both left
    ''' checked, which OK relies on when it maps X to 0 and anything else to 1.
    ''' </summary>
    Private Sub rbDoubleDownX_CheckedChanged(sender As Object, e As EventArgs) Handles rbDoubleDownX.CheckedChanged
        If rbDoubleDownX.Checked = True Then
            rbDoubleDownY.Checked = False
        End If
    End Sub

    Private Sub rbDoubleDownY_CheckedChanged(sender As Object, e As EventArgs) Handles rbDoubleDownY.CheckedChanged
        If rbDoubleDownY.Checked = True Then
            rbDoubleDownX.Checked = False
        End If
    End Sub
#End Region

End Class
