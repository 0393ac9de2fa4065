' Prints labels for the drawings held in arDrawings, and builds and renders the GDI+ paths that
' outline those drawings from line and bulge-arc segments. Each print routine copies the printer
' and label-size settings into a PrintDocument. It stores what to print in shared fields
' (indexToPrint, or imageFile for image labels) and calls Print, and the page handler reads those
' fields to draw text, the part image and the optional printer-name and time overlays. For
' geometry, DrawLine and DrawArc append the segment held in the shared x1, y1, x2, y2 and bulge1
' fields to the shared path, with NewBulge and CalculateTheCenter turning a bulge into radius,
' centre and angles. DrawPath, DrawMouseOverPath and FillPath then paint a path on graphx in the
' colour that SetColorIndex gave that drawing.
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D

Partial Public Class x_frmMain
	Inherits Form

    ''' <summary>
    ''' Page handler for PrintDocument2, used by both PrintLabelNewFormat and PrintSuperShootLabel;
    ''' it reads the drawing at indexToPrint, so that field must be set before Print is called.
    ''' </summary>
    Private Sub printDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim yOffset As Integer

        ' Text starts 10 pixels down at x = 0, and each line advances by FontSize plus a quarter
        ' of it. With FontSize 16 the lines sit at 10, 30, 50, 70, 90 and 110, and yOffset ends at
        ' 130, where a bottom image begins. Fractional steps round when stored back into the
        ' Integer.
        yOffset = 10

        e.Graphics.DrawString("Job # " & arDrawings(indexToPrint).LabelInfo1, New Font(FontFamily.GenericSansSerif, mySettings.FontSize, FontStyle.Regular, GraphicsUnit.Pixel), Brushes.Black, 0, yOffset)
        yOffset += mySettings.FontSize + (mySettings.FontSize / 4)

        e.Graphics.DrawString("Item # " & arDrawings(indexToPrint).LabelInfo2, New Font(FontFamily.GenericSansSerif, mySettings.FontSize, FontStyle.Regular, GraphicsUnit.Pixel), Brushes.Black, 0, yOffset)
        yOffset += mySettings.FontSize + (mySettings.FontSize / 4)

        e.Graphics.DrawString("Desc # " & arDrawings(indexToPrint).PartDesc, New Font(FontFamily.GenericSansSerif, mySettings.FontSize, FontStyle.Regular, GraphicsUnit.Pixel), Brushes.Black, 0, yOffset)
        yOffset += mySettings.FontSize + (mySettings.FontSize / 4)

        e.Graphics.DrawString("Colour: " & arDrawings(indexToPrint).MatDesc, New Font(FontFamily.GenericSansSerif, mySettings.FontSize, FontStyle.Regular, GraphicsUnit.Pixel), Brushes.Black, 0, yOffset)
        yOffset += mySettings.FontSize + (mySettings.FontSize / 4)

        e.Graphics.DrawString("Qty# " & arDrawings(indexToPrint).LabelQty, New Font(FontFamily.GenericSansSerif, mySettings.FontSize, FontStyle.Regular, GraphicsUnit.Pixel), Brushes.Black, 0, yOffset)
        yOffset += mySettings.FontSize + (mySettings.FontSize / 4)

        e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo4, New Font(FontFamily.GenericSansSerif, mySettings.FontSize, FontStyle.Regular, GraphicsUnit.Pixel), Brushes.Black, 0, yOffset)
        yOffset += mySettings.FontSize + (mySettings.FontSize / 4)

        If mIncludePartImage Then
            ' A missing image file is skipped without any message, and the text lines still print.
            If IO.File.Exists(arDrawings(indexToPrint).WMFFilePath) Then
                ' img supplies the size and is the image that is drawn.
                Dim img As Image = Image.FromFile(arDrawings(indexToPrint).WMFFilePath)

                If mySettings.ImageLocation = "Bottom" Then
                    ' At the bottom, the longer side is scaled to 75 before the ImageScale percent is
                    ' applied, and the image starts below the last text line.
                    Dim imageDimensions As ImageDimensions = GetScaledImageSize(img, 75)

                    e.Graphics.DrawImage(img, 0 + mySettings.WMFImageOffsetX, yOffset, imageDimensions.Width * (mySettings.ImageScale / 100), imageDimensions.Height * (mySettings.ImageScale / 100))
                Else
                    ' In the other position the longer side is scaled to 100 before ImageScale,
                    ' and the image is right-aligned at the top. With a page 400 wide, a scaled
                    ' width of 100 and ImageScale 50, it is drawn 50 wide at x = 350 plus
                    ' WMFImageOffsetX, y = 10.
                    Dim imageDimensions As ImageDimensions = GetScaledImageSize(img, 100)

                    e.Graphics.DrawImage(img, e.PageBounds.Width - (imageDimensions.Width * mySettings.ImageScale / 100) + mySettings.WMFImageOffsetX, 10, imageDimensions.Width * (mySettings.ImageScale / 100), imageDimensions.Height * mySettings.ImageScale / 100)
                End If
                ' Image.FromFile keeps the file locked until the image is disposed, so disposing
                ' here frees the file for other use.
                img.Dispose()
            End If
        End If

        ' These overlays use the Font constructor without a unit, so their sizes are in points,
        ' while the text lines above are sized in pixels; both overlays are drawn at fixed
        ' positions taken from settings.
        If mySettings.ShowPrinterNameLabel Then
            Dim printerFont As New System.Drawing.Font(FontFamily.GenericSansSerif, mySettings.ShowPrinterNameFontSize)
            e.Graphics.DrawString(mySettings.Printer, printerFont, Brushes.Black, mySettings.ShowPrinterNameX, mySettings.ShowPrinterNameY)
        End If

        If mySettings.ShowDateTimeLabel Then
            Dim printDateTime As New System.Drawing.Font(FontFamily.GenericSansSerif, mySettings.ShowDateTimeFontSize)
            ' Date.Now is turned into text by the implicit conversion, so its format follows the
            ' current culture.
            e.Graphics.DrawString(Date.Now, printDateTime, Brushes.Black, mySettings.ShowDateTimeX, mySettings.ShowDateTimeY)
        End If
    End Sub

	' This function checks the registry for when shop fitters is enabled
	Public Shared Function DetermineLabelFormat() As Boolean
		' Returns True only when the ShopFitters value is exactly the string "1"; a missing key, a
		' missing value or any other text gives False.
		Dim shopFittersEnabled As Boolean = False
		Dim regkey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Bravinor\TNP")

		If regkey Is Nothing Then
			shopFittersEnabled = False
		Else
			' The value must be stored as a string, because DirectCast throws for a numeric
			' registry value.
			Dim shopFitters As String = DirectCast(regkey.GetValue("ShopFitters", ""), String)
			If shopFitters = "1" Then
				shopFittersEnabled = True
			Else
				shopFittersEnabled = False
			End If
			regkey.Close()
		End If

        Return shopFittersEnabled
    End Function

    ''' <summary>
    ''' Scales so the longer side equals psScaleFactor while keeping the aspect ratio; a square is
    ''' treated by its height. A 300 x 150 image with factor 75 gives divisor 4, width 75 and height
    ''' 38, because 37.5 rounds to even.
    ''' </summary>
    Private Function GetScaledImageSize(psImage As Image, psScaleFactor As Integer) As ImageDimensions
        Dim imageHeight As Integer
        Dim imageWidth As Integer
        Dim divisor As Decimal
        Dim imgDimensions = New ImageDimensions()

        imageHeight = psImage.Height
        imageWidth = psImage.Width


        ' A small image is enlarged as well as a large one reduced: 50 x 25 with factor 100 gives
        ' divisor 0.5, so 100 x 50.
        If imageHeight >= imageWidth Then
            divisor = imageHeight / psScaleFactor
        Else
            divisor = imageWidth / psScaleFactor
        End If

        imgDimensions.Height = CInt(imageHeight / divisor)
        imgDimensions.Width = CInt(imageWidth / divisor)

        Return imgDimensions
    End Function

    ''' <summary>
    ''' Outlines a path on graphx with a one-pixel pen chosen from a palette of 19 colours by the
    ''' drawing's ColorIndex. An index past the end of arDrawings, or a ColorIndex outside 0 to 18,
    ''' draws nothing. The colour order matches DrawMouseOverPath and FillPath, so a drawing's
    ''' outline, highlight and fill agree.
    ''' </summary>
    Private Sub DrawPath(ByRef graphic As GraphicsPath, ByRef index As Integer)
        If index < arDrawings.Length Then
            If arDrawings(index).ColorIndex = 0 Then
                graphx.DrawPath(Pens.Red, graphic)
            ElseIf arDrawings(index).ColorIndex = 1 Then
                graphx.DrawPath(Pens.Yellow, graphic)
            ElseIf arDrawings(index).ColorIndex = 2 Then
                graphx.DrawPath(Pens.Green, graphic)
            ElseIf arDrawings(index).ColorIndex = 3 Then
                graphx.DrawPath(Pens.Cyan, graphic)
            ElseIf arDrawings(index).ColorIndex = 4 Then
                graphx.DrawPath(Pens.Blue, graphic)
            ElseIf arDrawings(index).ColorIndex = 5 Then
                graphx.DrawPath(Pens.Chocolate, graphic)
            ElseIf arDrawings(index).ColorIndex = 6 Then
                graphx.DrawPath(Pens.White, graphic)
            ElseIf arDrawings(index).ColorIndex = 7 Then
                graphx.DrawPath(Pens.MediumOrchid, graphic)
            ElseIf arDrawings(index).ColorIndex = 8 Then
                graphx.DrawPath(Pens.SteelBlue, graphic)
            ElseIf arDrawings(index).ColorIndex = 9 Then
                graphx.DrawPath(Pens.Salmon, graphic)
            ElseIf arDrawings(index).ColorIndex = 10 Then
                graphx.DrawPath(Pens.DeepPink, graphic)
            ElseIf arDrawings(index).ColorIndex = 11 Then
                graphx.DrawPath(Pens.SeaGreen, graphic)
            ElseIf arDrawings(index).ColorIndex = 12 Then
                graphx.DrawPath(Pens.DarkTurquoise, graphic)
            ElseIf arDrawings(index).ColorIndex = 13 Then
                graphx.DrawPath(Pens.MediumTurquoise, graphic)
            ElseIf arDrawings(index).ColorIndex = 14 Then
                graphx.DrawPath(Pens.BlueViolet, graphic)
            ElseIf arDrawings(index).ColorIndex = 15 Then
                graphx.DrawPath(Pens.HotPink, graphic)
            ElseIf arDrawings(index).ColorIndex = 16 Then
                graphx.DrawPath(Pens.DarkKhaki, graphic)
            ElseIf arDrawings(index).ColorIndex = 17 Then
                graphx.DrawPath(Pens.CornflowerBlue, graphic)
            ElseIf arDrawings(index).ColorIndex = 18 Then
                graphx.DrawPath(Pens.Gold, graphic)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same palette as DrawPath but with a 3-pixel pen, so the path under the mouse stands out in
    ''' its own colour; out-of-range index or ColorIndex draws nothing.
    ''' </summary>
    Private Sub DrawMouseOverPath(ByRef graphic As GraphicsPath, ByRef index As Integer)
        If index < arDrawings.Length Then
            If arDrawings(index).ColorIndex = 0 Then
                graphx.DrawPath(New Pen(Brushes.Red, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 1 Then
                graphx.DrawPath(New Pen(Brushes.Yellow, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 2 Then
                graphx.DrawPath(New Pen(Brushes.Green, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 3 Then
                graphx.DrawPath(New Pen(Brushes.Cyan, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 4 Then
                graphx.DrawPath(New Pen(Brushes.Blue, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 5 Then
                graphx.DrawPath(New Pen(Brushes.Chocolate, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 6 Then
                graphx.DrawPath(New Pen(Brushes.White, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 7 Then
                graphx.DrawPath(New Pen(Brushes.MediumOrchid, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 8 Then
                graphx.DrawPath(New Pen(Brushes.SteelBlue, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 9 Then
                graphx.DrawPath(New Pen(Brushes.Salmon, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 10 Then
                graphx.DrawPath(New Pen(Brushes.DeepPink, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 11 Then
                graphx.DrawPath(New Pen(Brushes.SeaGreen, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 12 Then
                graphx.DrawPath(New Pen(Brushes.DarkTurquoise, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 13 Then
                graphx.DrawPath(New Pen(Brushes.MediumTurquoise, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 14 Then
                graphx.DrawPath(New Pen(Brushes.BlueViolet, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 15 Then
                graphx.DrawPath(New Pen(Brushes.HotPink, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 16 Then
                graphx.DrawPath(New Pen(Brushes.DarkKhaki, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 17 Then
                graphx.DrawPath(New Pen(Brushes.CornflowerBlue, 3), graphic)
            ElseIf arDrawings(index).ColorIndex = 18 Then
                graphx.DrawPath(New Pen(Brushes.Gold, 3), graphic)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the path on graphx with the solid brush of the drawing's palette colour; the same
    ''' range rules as DrawPath apply.
    ''' </summary>
    Private Sub FillPath(ByRef graphic As GraphicsPath, ByRef index As Integer)
        If index < arDrawings.Length Then
            If arDrawings(index).ColorIndex = 0 Then
                graphx.FillPath(Brushes.Red, graphic)
            ElseIf arDrawings(index).ColorIndex = 1 Then
                graphx.FillPath(Brushes.Yellow, graphic)
            ElseIf arDrawings(index).ColorIndex = 2 Then
                graphx.FillPath(Brushes.Green, graphic)
            ElseIf arDrawings(index).ColorIndex = 3 Then
                graphx.FillPath(Brushes.Cyan, graphic)
            ElseIf arDrawings(index).ColorIndex = 4 Then
                graphx.FillPath(Brushes.Blue, graphic)
            ElseIf arDrawings(index).ColorIndex = 5 Then
                graphx.FillPath(Brushes.Chocolate, graphic)
            ElseIf arDrawings(index).ColorIndex = 6 Then
                graphx.FillPath(Brushes.White, graphic)
            ElseIf arDrawings(index).ColorIndex = 7 Then
                graphx.FillPath(Brushes.MediumOrchid, graphic)
            ElseIf arDrawings(index).ColorIndex = 8 Then
                graphx.FillPath(Brushes.SteelBlue, graphic)
            ElseIf arDrawings(index).ColorIndex = 9 Then
                graphx.FillPath(Brushes.Salmon, graphic)
            ElseIf arDrawings(index).ColorIndex = 10 Then
                graphx.FillPath(Brushes.DeepPink, graphic)
            ElseIf arDrawings(index).ColorIndex = 11 Then
                graphx.FillPath(Brushes.SeaGreen, graphic)
            ElseIf arDrawings(index).ColorIndex = 12 Then
                graphx.FillPath(Brushes.DarkTurquoise, graphic)
            ElseIf arDrawings(index).ColorIndex = 13 Then
                graphx.FillPath(Brushes.MediumTurquoise, graphic)
            ElseIf arDrawings(index).ColorIndex = 14 Then
                graphx.FillPath(Brushes.BlueViolet, graphic)
            ElseIf arDrawings(index).ColorIndex = 15 Then
                graphx.FillPath(Brushes.HotPink, graphic)
            ElseIf arDrawings(index).ColorIndex = 16 Then
                graphx.FillPath(Brushes.DarkKhaki, graphic)
            ElseIf arDrawings(index).ColorIndex = 17 Then
                graphx.FillPath(Brushes.CornflowerBlue, graphic)
            ElseIf arDrawings(index).ColorIndex = 18 Then
                graphx.FillPath(Brushes.Gold, graphic)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gives the entry at MaxIndex a colour. Entries 0 to MaxIndex must already be filled. If an
    ''' earlier entry has the same Filename, the entry takes that entry's colour, so repeated files
    ''' share a colour. With files A, B, A, entry 2 gets A's colour 0 and the next new file gets 2.
    ''' </summary>
    Private Sub SetColorIndex(ByVal Filename As String, ByVal MaxIndex As Integer)
        Dim foundElement As Boolean = False
        For i = 0 To MaxIndex - 1
            If Filename = arDrawings(i).Filename Then
                foundElement = True
                ' The first match wins, and returning here leaves the shared counter untouched.
                arDrawings(MaxIndex).ColorIndex = arDrawings(i).ColorIndex
                Return
            End If
        Next
        If foundElement = False Then
            ' New files take the shared counter, which then advances through 0 to 18 and wraps
            ' back to 0, matching the 19 palette entries in the draw methods. With MaxIndex 0 the
            ' loop is skipped and the counter is used directly.
            arDrawings(MaxIndex).ColorIndex = colorIndex
            colorIndex = colorIndex + 1
            If colorIndex = 19 Then
                colorIndex = 0
            End If
        End If
    End Sub

	''' <summary>
	''' Returns True as soon as one installed printer both reports IsValid and has exactly this
	''' name; otherwise it shows a message box and returns False, so callers only need to return.
	''' </summary>
	Private Function IsValidPrinter(printerName As String) As Boolean
		For Each printer In PrinterSettings.InstalledPrinters
			Dim printers As PrinterSettings = New PrinterSettings()
			printers.PrinterName = CType(printer, String)

			' And evaluates both sides, so IsValid is queried for every installed printer, not
			' only the matching one.
			If printers.IsValid And printers.PrinterName = printerName Then
				Return True
			End If
		Next

		MessageBox.Show("Default Printer not found." & Environment.NewLine & " Please select a printer in Touch-N-Print Settings.")
		Return False
	End Function

	''' <summary>
	''' Prints one label for arDrawings(index) on printDocument1, doing nothing when canPrint is
	''' False; indexToPrint is shared state that the page handler reads during Print.
	''' </summary>
	Private Sub PrintLabel(ByVal index As Integer)
		If canPrint Then
			indexToPrint = index
			Dim labelHeight As Integer
			Dim labelWidth As Integer
			Dim printerSettings As New PrinterSettings
			printerSettings.PrinterName = mySettings.Printer
			printDocument1.PrinterSettings = printerSettings

			' Label sizes are converted and multiplied by 100 because PaperSize takes hundredths
			' of an inch, so a 4 by 2 setting becomes 400 by 200; 2.125 gives 212.5, which rounds
			' to 212.
			labelWidth = System.Convert.ToDouble(mySettings.LabelWidth) * 100
			labelHeight = System.Convert.ToDouble(mySettings.LabelHeight) * 100

			' Landscape is set only for a wider-than-tall label on one of three PDF printer names,
			' compared without case. It is never set back to False here, so it stays on for later
			' prints through the same document.
			If (labelWidth > labelHeight) And
				(mySettings.Printer.ToUpper = "Foxit Reader PDF Printer".ToUpper Or mySettings.Printer.ToUpper = "Microsoft Print to PDF".ToUpper Or mySettings.Printer.ToUpper = "Adobe PDF".ToUpper) Then
				printDocument1.DefaultPageSettings.Landscape = True
			End If

			printDocument1.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("PageSize", labelWidth, labelHeight)
			printDocument1.DocumentName = arDrawings(indexToPrint).PartName

			' Must follow the PrinterSettings assignment above, because it writes Copies onto the
			' document's current PrinterSettings.
			SetDocumentMultiplier(printDocument1)

			' The printer is checked only after the document is set up; when it fails, nothing is
			' printed and the message has already been shown.
			If Not IsValidPrinter(printerSettings.PrinterName) Then Return

			Try
				printDocument1.Print()
			Catch e As Exception
				' Any exception from Print is reported with the label size in hundredths of an
				' inch and is not rethrown.
				MsgBox("Printer can not print label. May be due to size." + vbCrLf + "Label Width: " & labelWidth & " , Label Height: " & labelHeight, MsgBoxStyle.Critical)
			End Try
		End If
	End Sub

	''' <summary>
	''' Prints a prepared label image for arDrawings(index) through a fresh PrintDocument whose only
	''' page handler is PrintImage. There is no printer check or exception handling here, so errors
	''' from Print reach the caller.
	''' </summary>
	Private Sub PrintRCIMLabel(ByVal index As Integer)
		If canPrint Then
			indexToPrint = index

			Dim pd As PrintDocument

			Dim printerSettings As New PrinterSettings()
			printerSettings.PrinterName = mySettings.Printer

			' Only the file name of RCIMLabelFile is kept, and it is looked up under
			' tnpDataLocation\Labels\<RCIMLabelingConfig>; imageFile must be set before Print
			' because PrintImage reads it.
			Dim psFile As String = System.IO.Path.Combine(tnpDataLocation, "Labels", RCIMLabelingConfig, System.IO.Path.GetFileName(arDrawings(indexToPrint).RCIMLabelFile))
			imageFile = psFile

			pd = New PrintDocument
			pd.PrinterSettings = printerSettings
			SetDocumentMultiplier(PrintDocument:=pd)
			' The handler is attached to a new document on every call, so each print raises
			' PrintImage once per page.
			AddHandler pd.PrintPage, AddressOf PrintImage
			pd.Print()
		End If
	End Sub

	''' <summary>
	''' Sets the copy count: 1 when the multiplier is off, LabelMultiplier when it is on without
	''' double-down. With double-down on, LabelMultiplier applies only if the displayed nest's
	''' material size on the chosen axis is below the threshold.
	''' </summary>
	Private Sub SetDocumentMultiplier(ByRef PrintDocument As PrintDocument)

		If mySettings.EnableLabelMultiplier Then
			If mySettings.EnableDoubleDown Then
				If mySettings.DoubleDownOrientation = 0 Then
					' Orientation 0 tests materialXDIM and 1 tests materialYDIM; any other value
					' gives one copy. With threshold 600 and multiplier 2, an X size of 500 prints
					' 2 copies, while exactly 600 prints 1 because the test is strictly less.
					If Me.nestArr(CInt(Me.displayNestId)).materialXDIM < mySettings.DoubleDownThreshold Then
						PrintDocument.PrinterSettings.Copies = mySettings.LabelMultiplier
					Else
						PrintDocument.PrinterSettings.Copies = 1
					End If
				ElseIf mySettings.DoubleDownOrientation = 1 Then
					If Me.nestArr(CInt(Me.displayNestId)).materialYDIM < mySettings.DoubleDownThreshold Then
						PrintDocument.PrinterSettings.Copies = mySettings.LabelMultiplier
					Else
						PrintDocument.PrinterSettings.Copies = 1
					End If
				Else
					PrintDocument.PrinterSettings.Copies = 1
				End If

			Else
				PrintDocument.PrinterSettings.Copies = mySettings.LabelMultiplier
			End If
		Else
			PrintDocument.PrinterSettings.Copies = 1
		End If

	End Sub

	''' <summary>
	''' Page handler for PrintRCIMLabel. It draws the file named by imageFile at the page origin
	''' with no scaling size given, then adds the same optional printer-name and time overlays as
	''' the other label layout.
	''' </summary>
	Private Sub PrintImage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
		Dim i As Image = Image.FromFile(imageFile)
		e.Graphics.DrawImage(i, 0, 0)
		' Disposing straight after drawing releases the lock that Image.FromFile holds on the
		' label file.
		i.Dispose()

		If mySettings.ShowPrinterNameLabel Then
			Dim printerFont As New System.Drawing.Font(FontFamily.GenericSansSerif, mySettings.ShowPrinterNameFontSize)
			e.Graphics.DrawString(mySettings.Printer, printerFont, Brushes.Black, mySettings.ShowPrinterNameX, mySettings.ShowPrinterNameY)
		End If

		If mySettings.ShowDateTimeLabel Then
			Dim printDateTime As New System.Drawing.Font(FontFamily.GenericSansSerif, mySettings.ShowDateTimeFontSize)
			e.Graphics.DrawString(Date.Now, printDateTime, Brushes.Black, mySettings.ShowDateTimeX, mySettings.ShowDateTimeY)
		End If

	End Sub

	Public Shared Function DefaultPrinterName() As String
		Dim ps As New PrinterSettings
		Try
			' A new PrinterSettings starts out on the system default printer, so its name is that
			' printer's; any exception while reading it yields an empty string.
			Return ps.PrinterName
		Catch ex As Exception
			Return ""
		Finally
			ps = Nothing
		End Try
	End Function


	''' <summary>
	''' Prints through PrintDocument2 and its page handler, with the same size conversion, printer
	''' check and error message as PrintLabel, but with no landscape switch and no copy multiplier.
	''' </summary>
	Private Sub PrintLabelNewFormat(ByVal index As Integer)
		If canPrint Then
			indexToPrint = index
			Dim labelHeight As Integer
			Dim labelWidth As Integer
			Dim printerSettings As New Printing.PrinterSettings()

			printerSettings.PrinterName = mySettings.Printer
			Me.PrintDocument2.PrinterSettings = printerSettings

			labelWidth = System.Convert.ToDouble(mySettings.LabelWidth) * 100
			labelHeight = System.Convert.ToDouble(mySettings.LabelHeight) * 100

			Me.PrintDocument2.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("PageSize", labelWidth, labelHeight)
			Me.PrintDocument2.DocumentName = arDrawings(indexToPrint).PartName

			If Not IsValidPrinter(printerSettings.PrinterName) Then Return

			Try
				Me.PrintDocument2.Print()
			Catch e As Exception
				MsgBox("Printer can not print label. May be due to size." + vbCrLf + "Label Width: " & labelWidth & " , Label Height: " & labelHeight, MsgBoxStyle.Critical)
			End Try
		End If
	End Sub

	''' <summary>
	''' Same steps as PrintLabelNewFormat on the same PrintDocument2 and page handler, so both
	''' produce the same label layout.
	''' </summary>
	Private Sub PrintSuperShootLabel(ByVal index As Integer)
		If canPrint Then
			indexToPrint = index
			Dim labelHeight As Integer
			Dim labelWidth As Integer
			Dim printerSettings As New Printing.PrinterSettings()

			printerSettings.PrinterName = mySettings.Printer
			Me.PrintDocument2.PrinterSettings = printerSettings

			labelWidth = System.Convert.ToDouble(mySettings.LabelWidth) * 100
			labelHeight = System.Convert.ToDouble(mySettings.LabelHeight) * 100

			Me.PrintDocument2.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("PageSize", labelWidth, labelHeight)
			Me.PrintDocument2.DocumentName = arDrawings(indexToPrint).PartName

			If Not IsValidPrinter(printerSettings.PrinterName) Then Return

			Try
				Me.PrintDocument2.Print()
			Catch e As Exception
				MsgBox("Printer can not print label. May be due to size." + vbCrLf + "Label Width: " & labelWidth & " , Label Height: " & labelHeight, MsgBoxStyle.Critical)
			End Try
		End If
	End Sub

	Private Sub DrawLine()
		' Appends a straight segment between the current endpoints to the shared path; the caller
		' must set x1, y1, x2 and y2 first.
		path.AddLine(CSng(System.Math.Round(x1, 8)), CSng(System.Math.Round(y1, 8)), CSng(System.Math.Round(x2, 8)), CSng(System.Math.Round(y2, 8)))
	End Sub

	''' <summary>
	''' Appends the bulge arc from (x1, y1) to (x2, y2) to the shared path; NewBulge also sets the
	''' shared radius R that this call reads.
	''' </summary>
	Private Sub DrawArc()
		Dim centerPoint() As Double = Nothing
		Dim alphato As Double
		Dim DrawingArc As New GraphicsPath

		Dim pt1() As Double = {x1, y1}
		Dim pt2() As Double = {x2, y2}
		Dim alphafrom As Double
		Dim alphadiff As Double

		NewBulge(pt1, pt2, bulge1, alphafrom, alphato, centerPoint, alphadiff)
		' The arc's bounding square has side 2R around the centre. It starts at the angle of the
		' start point and uses the signed sweep, so the arc runs from the start point toward the
		' end point.
		DrawingArc.AddArc(CSng(System.Math.Round(centerPoint(0) - R, 4)), CSng(System.Math.Round(centerPoint(1) - R, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(alphafrom, 4)), CSng(System.Math.Round(alphadiff, 4)))

		' Connecting joins this arc to the end of the current figure, so consecutive segments form
		' one outline.
		path.AddPath(DrawingArc, True)
	End Sub

	''' <summary>
	''' Older arc builder that works from the 0 to 360 degree angles set by Bulge2IJ. It picks one
	''' of four cases from the bulge sign and whether the angles wrap past 0. In every case the
	''' added arc ends up running from (x1, y1) toward (x2, y2), so it joins the previous segment.
	''' </summary>
	Private Sub DrawArc_Old()
		' Must run first: it sets R, i, j, alphafrom and alphato, which the rest of this method
		' reads.
		Bulge2IJ(bulge1)

		Dim Center As CenterOfCircle = CalculateTheCenter(x1, y1, x2, y2, R, bulge1)

		' With a negative bulge, alphafrom holds the end angle, so this arc is built from end to
		' start with a wrapping positive sweep and then reversed. Equal angles match no case and
		' add nothing.
		If bulge1 < 0 And (alphato - alphafrom) < 0 Then
			Dim path1 As New GraphicsPath
			path1.AddArc(CSng(System.Math.Round(Center.x - R, 4)), CSng(System.Math.Round(Center.y - R, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(alphafrom, 4)), CSng(System.Math.Round(360 - alphafrom + alphato, 4)))
			' Reverse makes the figure start at (x1, y1) before it is connected into the shared
			' path; the same holds for the last case.
			path1.Reverse()
			path.AddPath(path1, True)

		ElseIf bulge1 < 0 And (alphato - alphafrom) > 0 Then
			path.AddArc(CSng(System.Math.Round(Center.x - R, 4)), CSng(System.Math.Round(Center.y - R, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(alphato, 4)), CSng(System.Math.Round(-(alphato - alphafrom), 4)))
		ElseIf bulge1 > 0 And (alphato - alphafrom) < 0 Then
			path.AddArc(CSng(System.Math.Round(Center.x - R, 4)), CSng(System.Math.Round(Center.y - R, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(alphafrom, 4)), CSng(System.Math.Round(360 - alphafrom + alphato, 4)))
		ElseIf bulge1 > 0 And (alphato - alphafrom) > 0 Then
			Dim path2 As New GraphicsPath
			path2.AddArc(CSng(System.Math.Round(Center.x - R, 4)), CSng(System.Math.Round(Center.y - R, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(R * 2, 4)), CSng(System.Math.Round(alphato, 4)), CSng(System.Math.Round(-(alphato - alphafrom), 4)))
			path2.Reverse()
			path.AddPath(path2, True)
		End If
	End Sub

	''' <summary>
	''' The arc from pt1 to pt2 with this bulge, the tangent of a quarter of its included angle
	''' (positive runs counter-clockwise): sets the radius R and gives the centre centerPoint, the
	''' angles in degrees at pt1 (alphafrom) and at the arc's end (alphato), and the signed sweep
	''' alphadiff.
	''' </summary>
	Private Sub NewBulge(ByVal pt1() As Double, ByVal pt2() As Double, ByVal bulge As Double, ByRef alphafrom As Double, ByRef alphato As Double, ByRef centerPoint() As Double, ByRef alphadiff As Double)
		Dim chord As Double = System.Math.Sqrt((pt2(0) - pt1(0)) ^ 2 + (pt2(1) - pt1(1)) ^ 2)
		' R = chord(1 + b^2)/(4|b|). For pt1 (1, 0), pt2 (0, 1) and b = tan 22.5 degrees, about
		' 0.4142, the chord is about 1.4142 and R is 1.0, a quarter circle. R is stored as Single.
		R = CSng(chord * (1 + bulge * bulge) / (4 * System.Math.Abs(bulge)))
		Dim center As CenterOfCircle = CalculateTheCenter(pt1(0), pt1(1), pt2(0), pt2(1), R, bulge)
		centerPoint = New Double() {center.x, center.y}
		' For that example the centre is (0, 0), so the start angle is atan2(0, 1) = 0 degrees.
		alphafrom = System.Math.Atan2(pt1(1) - centerPoint(1), pt1(0) - centerPoint(0)) * 180 / System.Math.PI
		' The sweep is four times atan(bulge): 0.4142 gives 90 degrees, so the arc ends at 90; a
		' bulge of 1 gives a half circle of 180, and a negative bulge gives a negative sweep.
		alphadiff = 4 * System.Math.Atan(bulge) * 180 / System.Math.PI
		alphato = alphafrom + alphadiff
	End Sub

	''' <summary>
	''' For the segment held in x1, y1, x2, y2: sets R, the centre's offsets i and j from the start
	''' point, and alphafrom and alphato (0 to 360 degrees), between which the arc runs
	''' counter-clockwise: start to end for a positive bulge, end to start for a negative one.
	''' </summary>
	Private Sub Bulge2IJ(ByVal bulge As Double)
		Dim centerPoint() As Double = Nothing
		Dim startAngle, endAngle, sweep As Double
		' The angles from NewBulge can be negative or above 360 before normalising, because atan2
		' returns -180 to 180 and the sweep is added on top.
		NewBulge(New Double() {x1, y1}, New Double() {x2, y2}, bulge, startAngle, endAngle, centerPoint, sweep)
		i = centerPoint(0) - x1
		j = centerPoint(1) - y1
		' VB Mod keeps the sign of the dividend, hence the extra 360: -90 becomes 270, and 450
		' becomes 90.
		startAngle = (startAngle Mod 360 + 360) Mod 360
		endAngle = (endAngle Mod 360 + 360) Mod 360
		' For a negative bulge the two angles are swapped, so alphafrom to alphato always runs
		' counter-clockwise; DrawArc_Old relies on this.
		If bulge > 0 Then
			alphafrom = startAngle
			alphato = endAngle
		Else
			alphafrom = endAngle
			alphato = startAngle
		End If
	End Sub

	''' <summary>
	''' The centre of the arc of radius R from (x1, y1) to (x2, y2). It lies on the perpendicular
	''' through the chord's middle, left of the direction of travel for a positive bulge and right
	''' for a negative one, and on the other side for an arc of more than a half circle.
	''' </summary>
	Private Function CalculateTheCenter(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal R As Double, ByVal bulge As Double) As CenterOfCircle
		Dim chord As Double = System.Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
		' R is stored as Single, so for a half circle R*R can fall just below chord*chord/4; the
		' Max keeps the square root from going negative and gives a centre on the chord.
		Dim distance As Double = System.Math.Sqrt(System.Math.Max(0, R * R - chord * chord / 4))
		' The offset flips for a negative bulge and again for |bulge| > 1. For (1, 0) to (0, 1)
		' with bulge 0.4142 the centre is (0, 0); with -0.4142 it moves to (1, 1).
		If (bulge < 0) Xor (System.Math.Abs(bulge) > 1) Then
			distance = -distance
		End If
		Dim center As CenterOfCircle
		' The unit perpendicular to the chord is (-(y2 - y1), x2 - x1) divided by the chord, so a
		' positive distance moves the centre to the left of travel from (x1, y1) to (x2, y2).
		center.x = (x1 + x2) / 2 - distance * (y2 - y1) / chord
		center.y = (y1 + y2) / 2 + distance * (x2 - x1) / chord
		Return center
	End Function

End Class
