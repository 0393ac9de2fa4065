Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Drawing.Imaging

Partial Public Class x_frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws the label for the drawing at indexToPrint when printDocument1 prints; PrintLabel sets
    ''' that field and the paper size before calling Print. Text runs down in rows from y 10, at x 0
    ''' or at halfLabelWidth. The layout is chosen by ShowLabelInfo58, then AlignHorizontal, then
    ''' ShowPartPrefixes. The part image, printer name and date are drawn after the text.
    ''' </summary>
    Private Sub printDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage
        Dim LabelFontRegular As Font
        Dim topMargin As Integer = 10
        Dim leftMargin As Integer = 0
        Dim labelHeight As Integer
        Dim labelWidth As Integer
        Dim halfLabelWidth As Integer

        ' The size is in points, the default unit of this Font constructor, unlike
        ' printDocument2_PrintPage, which asks for pixels. The row step below adds the same
        ' FontSize number in the page's own units.
        LabelFontRegular = New Font(FontFamily.GenericSansSerif, mySettings.FontSize)

        ' Built as in PrintLabel: the settings are read as inches and multiplied by 100, so a 4
        ' inch label gives 400.
        labelWidth = CInt(Convert.ToDouble(mySettings.LabelWidth) * 100)
        labelHeight = CInt(Convert.ToDouble(mySettings.LabelHeight) * 100)
        ' The division gives a Double that is rounded half to even into the Integer. 400 gives
        ' 200, and 425 gives 212, not 213. This x starts the right column of text and the side
        ' image.
        halfLabelWidth = labelWidth / 2

        ' LabelInfo5 to LabelInfo8 are printed only when ShowLabelInfo58 is on; otherwise the
        ' label stops after LabelInfo4.
        If mySettings.ShowLabelInfo58 Then
            ' AlignHorizontal puts the eight info fields in four rows of two, with odd-numbered
            ' fields at the left and even-numbered ones at halfLabelWidth; otherwise each field
            ' takes its own row at the left.
            If mySettings.AlignHorizontal Then
                If mySettings.ShowPartPrefixes Then
                    ' With prefixes, PartName, PartDesc and MatDesc are printed as stored, and the
                    ' quantity and nest id get the captions QTY and NEST ID.
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartName, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    ' Each row adds FontSize plus a quarter of it, and CInt rounds the running
                    ' total half to even. With FontSize 14 the rows fall at 10, 28, 46 and 64.
                    ' With FontSize 10 they fall at 10, 22 and 34, because 22.5 and 34.5 round
                    ' down.
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartDesc, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString("QTY: " & arDrawings(indexToPrint).LabelQty.ToString, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString("NEST ID: " & arDrawings(indexToPrint).PartNestId, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).MatDesc, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    ' p1 keeps this row's y before topMargin moves on, so LabelInfo2 can be drawn
                    ' on the same row in the right column.
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader1 & ": " & arDrawings(indexToPrint).LabelInfo1, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    Dim p1 = New Point(leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader2 & ": " & arDrawings(indexToPrint).LabelInfo2, LabelFontRegular, Brushes.Black, halfLabelWidth, p1.Y)
                    ' p2 holds the row that LabelInfo3 starts at the left, so LabelInfo4 can be
                    ' placed beside it after topMargin has already moved down.
                    Dim p2 = New Point(leftMargin, topMargin)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader3 & ": " & arDrawings(indexToPrint).LabelInfo3, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    Dim p3 = New Point(leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader4 & ": " & arDrawings(indexToPrint).LabelInfo4, LabelFontRegular, Brushes.Black, halfLabelWidth, p2.Y)
                    Dim p4 = New Point(leftMargin, topMargin)
                    Dim p5 = New Point(halfLabelWidth, topMargin)
                    ' p5 to p8 carry the row of each pair in the same way: LabelInfo5 and
                    ' LabelInfo6 share one row, and LabelInfo7 and LabelInfo8 share the next.
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader5 & ": " & arDrawings(indexToPrint).LabelInfo5, LabelFontRegular, Brushes.Black, leftMargin, p5.Y)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p6 = New Point(halfLabelWidth, p5.Y)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader6 & ": " & arDrawings(indexToPrint).LabelInfo6, LabelFontRegular, Brushes.Black, halfLabelWidth, p6.Y)
                    Dim p7 = New Point(halfLabelWidth, topMargin)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader7 & ": " & arDrawings(indexToPrint).LabelInfo7, LabelFontRegular, Brushes.Black, leftMargin, p7.Y)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p8 = New Point(halfLabelWidth, p7.Y)
                    ' After the last pair, topMargin is already one row below it, which is where a
                    ' Bottom image starts.
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader8 & ": " & arDrawings(indexToPrint).LabelInfo8, LabelFontRegular, Brushes.Black, halfLabelWidth, p8.Y)
                Else ' don't show Part
                    ' TrimStart removes every leading character found in the set P, A, R, T and
                    ' colon, in any order, not just the exact word. Trim then drops the spaces, so
                    ' "PART: TRAY" becomes "TRAY". The DESC: and MATERIAL# sets below work the
                    ' same way.
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartName.TrimStart("PART:".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartDesc.TrimStart("DESC:".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    ' Without prefixes, the quantity and nest id are printed bare and the info
                    ' fields carry no header, but the two-column placement is the same as in the
                    ' prefixed branch.
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelQty.ToString(), LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartNestId, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).MatDesc.TrimStart("MATERIAL#".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo1, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    Dim p1 = New Point(leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo2, LabelFontRegular, Brushes.Black, halfLabelWidth, p1.Y)
                    Dim p2 = New Point(leftMargin, topMargin)
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo3, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    Dim p3 = New Point(leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo4, LabelFontRegular, Brushes.Black, halfLabelWidth, p2.Y)
                    Dim p4 = New Point(leftMargin, topMargin)
                    Dim p5 = New Point(halfLabelWidth, topMargin)
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo5, LabelFontRegular, Brushes.Black, leftMargin, p5.Y)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p6 = New Point(halfLabelWidth, p5.Y)
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo6, LabelFontRegular, Brushes.Black, halfLabelWidth, p6.Y)
                    Dim p7 = New Point(halfLabelWidth, topMargin)
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo7, LabelFontRegular, Brushes.Black, leftMargin, p7.Y)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p8 = New Point(halfLabelWidth, p7.Y)
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo8, LabelFontRegular, Brushes.Black, halfLabelWidth, p8.Y)
                End If
            Else
                ' In the vertical layout each of the eight header lines takes its own row at the
                ' left margin, so the text runs four rows lower than in the horizontal layout.
                If mySettings.ShowPartPrefixes Then
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartName, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartDesc, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString("QTY: " & arDrawings(indexToPrint).LabelQty.ToString, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString("NEST ID: " & arDrawings(indexToPrint).PartNestId, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).MatDesc, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    ' With the image on the right, one blank row is left between MatDesc and the
                    ' first header line.
                    If mySettings.ImageLocation = "Right" Then
                        topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    End If
                    ' Each line is the header text from mySettings.LabelHeaders, then ": ", then
                    ' the field. A step follows every line, so topMargin ends one row below
                    ' LabelInfo8.
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader1 & ": " & arDrawings(indexToPrint).LabelInfo1, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p1 = New Point(leftMargin, topMargin)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader2 & ": " & arDrawings(indexToPrint).LabelInfo2, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p2 = New Point(leftMargin, topMargin)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader3 & ": " & arDrawings(indexToPrint).LabelInfo3, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p3 = New Point(leftMargin, topMargin)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader4 & ": " & arDrawings(indexToPrint).LabelInfo4, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p4 = New Point(leftMargin, topMargin)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader5 & ": " & arDrawings(indexToPrint).LabelInfo5, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p5 = New Point(halfLabelWidth, p1.Y)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader6 & ": " & arDrawings(indexToPrint).LabelInfo6, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p6 = New Point(halfLabelWidth, p2.Y)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader7 & ": " & arDrawings(indexToPrint).LabelInfo7, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p7 = New Point(halfLabelWidth, p3.Y)
                    e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader8 & ": " & arDrawings(indexToPrint).LabelInfo8, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    Dim p8 = New Point(halfLabelWidth, p4.Y)
                Else 'don't show part prefixes
                    ' These are the same rows as in the prefixed branch, with the prefixes
                    ' stripped and no captions or headers.
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartName.TrimStart("PART:".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartDesc.TrimStart("DESC:".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelQty.ToString(), LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).PartNestId, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).MatDesc.TrimStart("MATERIAL#".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)

                    ' Unlike the prefixed branch, no step follows MatDesc before this test. The
                    ' unconditional step below moves to the next row, and "Right" adds the same
                    ' single blank row.
                    If mySettings.ImageLocation = "Right" Then
                        topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    End If
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo1, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo2, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo3, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo4, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo5, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo6, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo7, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                    e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo8, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                    topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                End If
            End If
        Else
            ' With ShowLabelInfo58 off, the text is always one column: the five part rows, then
            ' LabelInfo1 to LabelInfo4. AlignHorizontal has no effect on the text here.
            If mySettings.ShowPartPrefixes Then
                e.Graphics.DrawString(arDrawings(indexToPrint).PartName, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).PartDesc, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString("QTY: " & arDrawings(indexToPrint).LabelQty.ToString, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString("NEST ID: " & arDrawings(indexToPrint).PartNestId, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).MatDesc, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                ' Here the header lines follow the five part rows directly, with no blank row for
                ' a Right image.
                e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader1 & ": " & arDrawings(indexToPrint).LabelInfo1, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                Dim p1 = New Point(leftMargin, topMargin)
                e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader2 & ": " & arDrawings(indexToPrint).LabelInfo2, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                Dim p2 = New Point(leftMargin, topMargin)
                e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader3 & ": " & arDrawings(indexToPrint).LabelInfo3, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                Dim p3 = New Point(leftMargin, topMargin)
                e.Graphics.DrawString(mySettings.LabelHeaders.LabelHeader4 & ": " & arDrawings(indexToPrint).LabelInfo4, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                Dim p4 = New Point(leftMargin, topMargin)
            Else 'don't show part prefixes 
                ' The prefix sets are stripped here by the same character-set TrimStart and Trim
                ' as in the branches above.
                e.Graphics.DrawString(arDrawings(indexToPrint).PartName.TrimStart("PART:".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).PartDesc.TrimStart("DESC:".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).LabelQty.ToString(), LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).PartNestId, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).MatDesc.TrimStart("MATERIAL#".ToCharArray).Trim, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo1, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo2, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo3, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
                e.Graphics.DrawString(arDrawings(indexToPrint).LabelInfo4, LabelFontRegular, Brushes.Black, leftMargin, topMargin)
                topMargin = (CInt(topMargin + (mySettings.FontSize + (mySettings.FontSize / 4))))
            End If
        End If

        ' AndAlso checks for the file only when part images are on. A missing file leaves a label
        ' with text only.
        If mIncludePartImage AndAlso File.Exists(arDrawings(indexToPrint).WMFFilePath) Then
            Dim imageSource As Image = Image.FromFile(arDrawings(indexToPrint).WMFFilePath)
            ' Only the ratio of the scaled size is used, and the drawn size comes from
            ' halfLabelWidth. A 300 x 150 image scales to 100 x 50, which gives an aspect ratio of
            ' 2.
            Dim ScaledImageSize As ImageDimensions = GetScaledImageSize(imageSource, 100)
            Dim AspectRatio As Single = CSng(ScaledImageSize.Width / ScaledImageSize.Height)

            ' Every branch leaves topMargin one row below its last text line, so a Bottom image
            ' starts there, at x WMFImageOffsetX.
            If mySettings.ImageLocation = "Bottom" Then
                ' The width is half the label width times the ImageScale percent, and the height
                ' keeps the ratio. halfLabelWidth 200, ratio 2 and ImageScale 50 draw the image at
                ' 100 x 50.
                e.Graphics.DrawImage(imageSource, mySettings.WMFImageOffsetX, topMargin, Convert.ToSingle(halfLabelWidth * mySettings.ImageScale / 100), CSng(halfLabelWidth / AspectRatio * Convert.ToSingle(mySettings.ImageScale) / 100))
            Else
                ' Any other location, "Right" included, puts the image in the right half at y 5,
                ' beside the text, with the same size as for Bottom.
                e.Graphics.DrawImage(imageSource, halfLabelWidth + mySettings.WMFImageOffsetX, 5, Convert.ToSingle(halfLabelWidth * mySettings.ImageScale / 100), CSng(halfLabelWidth / AspectRatio * Convert.ToSingle(mySettings.ImageScale) / 100))
            End If
            ' FromFile keeps the file open until the image is disposed, so it is released here at
            ' the end of each page.
            imageSource.Dispose()
        End If

        ' This is drawn after the text and the image at the fixed ShowPrinterNameX and
        ' ShowPrinterNameY, so it can overlap them. The text is the configured printer name from
        ' the settings.
        If mySettings.ShowPrinterNameLabel Then
            Dim ShowPrinterNameLabelFont As New Font(FontFamily.GenericSansSerif, mySettings.ShowPrinterNameFontSize)
            e.Graphics.DrawString(mySettings.Printer, ShowPrinterNameLabelFont, Brushes.Black, mySettings.ShowPrinterNameX, mySettings.ShowPrinterNameY)
            ShowPrinterNameLabelFont.Dispose()
        End If

        ' The date and time have their own font size and position and are drawn last, so they sit
        ' on top of everything else.
        If mySettings.ShowDateTimeLabel Then
            Dim ShowDateTimeFont As New Font(FontFamily.GenericSansSerif, mySettings.ShowDateTimeFontSize)
            e.Graphics.DrawString(Date.Now, ShowDateTimeFont, Brushes.Black, mySettings.ShowDateTimeX, mySettings.ShowDateTimeY)
            ShowDateTimeFont.Dispose()
        End If
        ' Each font made on this page is disposed before the handler returns, so every printed
        ' copy or page builds its own fonts.
        LabelFontRegular.Dispose()

    End Sub

End Class
