' Builds the in-memory nesting job and prints its labels. BuildNewNest chooses the legacy text sym
' files or the XML ones loaded by LoadSYMData, and BuildDrawings then walks the comma-separated
' label file line by line. It fills arDrawings with one clsDrawing per label and nestArr with one
' Nest per sheet, taking sheet sizes and part placements from the sym data. For each part line,
' OpenAndProcessVecFile turns the part's vector file into the form's shared GraphicsPath field
' path, and TransformPart must run straight after it to rotate, move and store that path. The copy
' helpers then append the part's repeated labels, each consuming one more label line from
' srLabelFile, so the reader and arDrawings advance in step.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Xml.Serialization

Partial Public Class x_frmMain
    Inherits System.Windows.Forms.Form

    '==============================================
    '================ DRAWING VARIABLES ===========
    '==============================================


    '==============================================
    '================= VEC VARIABLES ==============
    '==============================================

    '==============================================
    '================= LABEL VARIABLES ============
    '==============================================

    '==============================================
    '================ RCIM VARIABLES =================
    '==============================================

    Private Sub TransformPart(index As Integer)
        ' Rotates the shared path by RotationAngle degrees about the part centre, then shifts it
        ' so the point now at (VecX, VecY) lands on the sheet position (SymX, SymY). For VecX 5,
        ' VecY 5, SymX 100 and SymY 40 the shift is (95, 35).
        Dim transformMatrix As New Matrix()

        '=====================================
        '=========== ROTATE PART =============
        '=====================================
        transformMatrix.RotateAt((arDrawings(index).RotationAngle), New _
                                     PointF(arDrawings(index).PartCenterX, arDrawings(index).PartCenterY))
        path.Transform(transformMatrix)

        '=====================================
        '=========== MOVE PART TO 0 0 =========
        '=====================================
        Dim translateMatrix As New Drawing2D.Matrix()
        ' The shift must come after the rotation, because PartCenterX and PartCenterY are given in
        ' the unmoved coordinates of the vector file; swapping the two transforms would rotate
        ' about a different point.
        translateMatrix.Translate(-(arDrawings(index).VecX) +
                                      arDrawings(index).SymX, -(arDrawings(index).VecY) + arDrawings(index).SymY)
        path.Transform(translateMatrix)

        arDrawings(index).Path = path
        transformMatrix.Dispose()
        translateMatrix.Dispose()
    End Sub

    ''' <summary>
    ''' Fits the sheet to the window with the sheet's Y size across the client width and its X size
    ''' down the height left after the nest combo box and 80 more. It takes the smaller of the two
    ''' ratios, times scaleToFit. For a 1000 x 800 client area, a 20-high combo box and a 48 x 96
    ''' sheet, 1000 / 96 is about 10.4 and (800 - 100) / 48 is about 14.6, so the width ratio is
    ''' used.
    ''' </summary>
    Private Sub ComputeScaleFactor(nestIndex As Integer)
        If (Me.ClientSize.Width / nestArr(nestIndex).materialYDIM) <
            ((Me.ClientSize.Height - (cboNests.Size.Height + 80)) / nestArr(nestIndex).materialXDIM) Then
            scaleFactor = (Me.ClientSize.Width / nestArr(nestIndex).materialYDIM) * scaleToFit
        Else
            scaleFactor = ((Me.ClientSize.Height - (cboNests.Size.Height + 80)) / nestArr(nestIndex).materialXDIM) * scaleToFit
        End If
    End Sub

    ''' <summary>
    ''' Reads a part's vector file. Seven header lines are skipped and the eighth gives VecX and
    ''' VecY. Every later line is either a vertex "x y", a vertex with a fourth token giving a
    ''' bulge, or a line starting with "@" that closes the current contour and is followed by the
    ''' first vertex of the next. The bulge on a vertex decides the kind of the segment that starts
    ''' there, not the one that ends there.
    ''' </summary>
    Private Sub OpenAndProcessVecFile(ByRef drawingsCntr As Single, ByRef ObjectToDraw As Single)
        Dim vecLine As String
        Dim i As Integer
        Using srVEC As New StreamReader(arDrawings(drawingsCntr).Filename)
            For i = 0 To 6
                srVEC.ReadLine()
            Next
            vecLine = srVEC.ReadLine
            ' Tokens are separated by single spaces and parsed as Double with the current culture,
            ' then narrowed to Single.
            arDrawings(drawingsCntr).VecX = CSng(Convert.ToDouble(vecLine.Split(" ")(0)))
            arDrawings(drawingsCntr).VecY = CSng(Convert.ToDouble(vecLine.Split(" ")(1)))

            ' The first vertex only sets the start point; nothing is drawn until the next vertex
            ' arrives.
            Dim startPointData() As String = srVEC.ReadLine.Split(" ")
            x1 = CSng(Convert.ToDouble(startPointData(0)))
            y1 = CSng(Convert.ToDouble(startPointData(1)))

            ' A start vertex with exactly two tokens begins a straight segment; any other count is
            ' read as carrying a bulge in token 3.
            If startPointData.Length = 2 Then
                ObjectToDraw = 0
            Else
                bulge1 = Convert.ToDouble(startPointData(3))
                ObjectToDraw = 1
            End If
            ' Every part gets a fresh GraphicsPath in the shared field path, which TransformPart
            ' later transforms and stores in the drawing.
            path = New GraphicsPath
            While Not srVEC.EndOfStream
                vecLine = srVEC.ReadLine
                Dim vsplitData() As String = vecLine.Split(" ")

                ' At an "@" line the figure is closed, and the following line becomes the new
                ' start point, so no segment is drawn across the gap between contours.
                If vecLine.Substring(0, 1) = "@" Then

                    path.CloseFigure()

                    vecLine = srVEC.ReadLine
                    ' An "@" on the last line closes the last contour.
                    If vecLine Is Nothing Then Exit While
                    startPointData = vecLine.Split(" ")
                    x1 = CSng(Convert.ToDouble(startPointData(0)))
                    y1 = CSng(Convert.ToDouble(startPointData(1)))

                    If startPointData.Length = 2 Then
                        ObjectToDraw = 0
                    Else
                        bulge1 = Convert.ToDouble(startPointData(3))
                        ObjectToDraw = 1
                    End If

                    ' Set False once a second contour begins; this method never sets it back to
                    ' True.
                    bFirstPathOfVEC = False
                Else
                    ' Segment endpoints and the bulge go through the form's fields x1, y1, x2, y2
                    ' and bulge1, since DrawLine and DrawArc take no arguments.
                    x2 = CSng(Convert.ToDouble(vsplitData(0)))
                    y2 = CSng(Convert.ToDouble(vsplitData(1)))
                    Dim lineLength As Double = System.Math.Sqrt(System.Math.Pow(y2 - y1, 2) + System.Math.Pow(x2 - x1, 2))

                    ' Any exception from drawing one segment is discarded, so that segment is
                    ' absent from the path and reading carries on with the next vertex.
                    Try
                        If (ObjectToDraw = 0 Or (lineLength < 0.001)) Then
                            ' If it's a line or if line length is less than 0.001
                            ' Then draw line 
                            DrawLine()
                        ElseIf ObjectToDraw = 1 Then
                            ' Draw the arc if object type was an arc
                            DrawArc()
                        End If

                    Catch ex As Exception

                    End Try
                    ' The end of this segment becomes the start of the next one.
                    x1 = x2
                    y1 = y2

                    ' The bulge on this vertex's own line, token 3 of four, decides whether the
                    ' segment leaving this vertex is an arc; any other token count makes it a
                    ' line.
                    If vsplitData.Length = 4 Then
                        bulge1 = Convert.ToDouble(vsplitData(3))
                        ObjectToDraw = 1
                    Else
                        ObjectToDraw = 0
                    End If
                End If
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Reads only the first line of the file named by the form field filename and splits it at
    ''' backslashes.
    ''' </summary>
    Private Sub Process_ILBL_File()
        Dim lineData() As String
        Dim line As String
        Dim srILBLR As New StreamReader(filename)
        line = srILBLR.ReadLine
        lineData = line.Split("\")
        srILBLR.Close()
    End Sub

    Private Sub Process_TNP_File()

    End Sub

    ''' <summary>
    ''' Moves the label reader on by two lines and takes the ninth field of the second (index 8),
    ''' with the "MATERIAL: " prefix removed, as currentMaterial, so "MATERIAL: OAK" gives "OAK".
    ''' </summary>
    Private Sub AdvanceLabelFileLines()
        Dim labelLineData() As String
        srLabelFile.ReadLine()
        labelLineData = srLabelFile.ReadLine.Split(",")
        currentMaterial = labelLineData(8).Replace("MATERIAL: ", "")
    End Sub

    ''' <summary>
    ''' Handles one header line of a legacy sym file, then reads the next line into line, so the
    ''' caller's symLine always holds the line not yet handled. lineData is handed back so
    ''' BuildDrawings can stop once a "Stock" line is handled, leaving line on the first placement
    ''' line after it. Lines that are neither "Encl Rect" nor "Stock Sheet" are passed over.
    ''' </summary>
    Private Sub ProcessSYMReadLine(ByRef lineData() As String, ByRef line As String, ByRef SymSheetsToRun As Integer, ByVal srSym As StreamReader, ByRef nest As Nest)
        '************************************************
        'If there are multiple sheets in the sym file, read it here
        '************************************************
        lineData = line.Split(" ")

        ' Coordinates come as separate tokens with their brackets, such as "(0" "0)" "(48" "96)"
        ' in tokens 3 to 6, and the brackets are stripped before parsing.
        If lineData(0) = "Encl" AndAlso lineData(1) = "Rect" Then
            lineData(3) = lineData(3).Replace("(", "")
            lineData(4) = lineData(4).Replace(")", "")
            lineData(5) = lineData(5).Replace("(", "")
            lineData(6) = lineData(6).Replace(")", "")
            nest.enclRectStartX = Convert.ToDouble(lineData(3))
            nest.enclRectStartY = Convert.ToDouble(lineData(4))
            nest.enclRectEndX = Convert.ToDouble(lineData(5))
            nest.enclRectEndY = Convert.ToDouble(lineData(6))
        ElseIf lineData(0) = "Stock" AndAlso lineData(1) = "Sheet" Then
            lineData(3) = lineData(3).Replace("(", "")
            lineData(4) = lineData(4).Replace(")", "")
            nest.materialXDIM = Convert.ToDouble(lineData(3))
            nest.materialYDIM = Convert.ToDouble(lineData(4))
            ' Token 6 of the Stock Sheet line is the sheet's run count, read only when repeated
            ' nests are shown.
            If mShowRepeatedNests Then
                SymSheetsToRun = Convert.ToInt32(lineData(6))
            End If

        End If
        line = srSym.ReadLine()
    End Sub

    ''' <summary>
    ''' Marks a new nest and reads the sheet's run count from label field 10, taking the text after
    ''' its first colon. A field ending in ": 3" gives 3, as Convert.ToInt32 accepts the leading
    ''' space. The form field labelLineData must already hold the sheet's first label line.
    ''' </summary>
    Private Sub Process_Line_If_Sheets_To_Run(ByRef bNewNest As Boolean, ByRef SheetsToRun As Integer)
        bNewNest = True
        Dim nextLineTmp() As String = labelLineData(10).Split(":")
        SheetsToRun = Convert.ToInt32(nextLineTmp(1))
    End Sub

    ''' <summary>
    ''' Starts a new legacy sheet by recording its sheet id from field 7 and moving to the next nest
    ''' number. When the material in field 5 differs from the last one, it moves to the next entry
    ''' of mMatCodes and reopens srSym on that code's sym file. Sheets of one material must
    ''' therefore come together in the label file, in mMatCodes order. On the first sheet srSym is
    ''' Nothing, and the failed Close is dropped by the empty Catch.
    ''' </summary>
    Private Sub Close_Sym_File_Open_Correct_One(ByRef strPrevSheetId As String,
                                                ByRef nestId As Integer,
                                                ByRef strMatDesc As String,
                                                ByRef matCodeIndex As Integer,
                                                ByRef srSym As StreamReader)

        strPrevSheetId = labelLineData(7).Trim()
        nestId = nestId + 1
        If (labelLineData(5).Trim() <> strMatDesc.Trim()) Then
            matCodeIndex = matCodeIndex + 1
            strMatDesc = labelLineData(5).Trim()
            Try
                srSym.Close()
            Catch

            End Try

            ' The reader is ByRef, so BuildDrawings goes on reading from this newly opened file.
            srSym = New StreamReader(mstrAnestTaskPath + "\" + mMatCodes(matCodeIndex) + ".sym")
        End If
    End Sub

    ''' <summary>
    ''' Appends the next drawing for a further run of the current part and consumes one label line
    ''' for it. With repeated nests it copies the drawing LabelLinesToSkip entries back, which is
    ''' the matching drawing of the previous run because each run holds multiplier drawings. With
    ''' multiplier 2, the part at k and its copy at k+1 are followed by k+2 copied from k. Otherwise
    ''' it copies the drawing just before and derives its id.
    ''' </summary>
    Private Sub Process_For_Loop_Advance_Labels(ByRef drawingsCntr As Integer, ByRef cnt As Integer, ByVal LabelLinesToSkip As Integer, ByVal nestId As Integer, ByRef labelLineData() As String)
        If mShowRepeatedNests = False OrElse arDrawings(drawingsCntr).LabelMultiplier > 1 Then
            ' The line is consumed to keep the reader aligned with arDrawings; the new drawing
            ' takes all of its properties from an earlier drawing, not from this line.
            labelLine = srLabelFile.ReadLine
        ElseIf mShowRepeatedNests = True Then
            labelLine = srLabelFile.ReadLine
        End If
        labelLineData = labelLine.Split(",")
        drawingsCntr = drawingsCntr + 1
        cnt = cnt + 1
        If mShowRepeatedNests = True Then

            PartPrintedDictionary.Add(drawingsCntr, False)
            arDrawings(drawingsCntr) = New clsDrawing()
            arDrawings(drawingsCntr).ColorIndex = arDrawings(drawingsCntr - LabelLinesToSkip).ColorIndex
            arDrawings(drawingsCntr).Filename = arDrawings(drawingsCntr - LabelLinesToSkip).Filename
            arDrawings(drawingsCntr).Index = arDrawings(drawingsCntr - LabelLinesToSkip).Index
            arDrawings(drawingsCntr).LabelQty = (arDrawings(drawingsCntr - LabelLinesToSkip).LabelQty)
            arDrawings(drawingsCntr).MatDesc = arDrawings(drawingsCntr - LabelLinesToSkip).MatDesc
            arDrawings(drawingsCntr).MouseOver = arDrawings(drawingsCntr - LabelLinesToSkip).MouseOver
            arDrawings(drawingsCntr).PartCenterX = arDrawings(drawingsCntr - LabelLinesToSkip).PartCenterX
            arDrawings(drawingsCntr).PartCenterY = arDrawings(drawingsCntr - LabelLinesToSkip).PartCenterY
            arDrawings(drawingsCntr).PartDesc = arDrawings(drawingsCntr - LabelLinesToSkip).PartDesc
            arDrawings(drawingsCntr).PartName = arDrawings(drawingsCntr - LabelLinesToSkip).PartName
            arDrawings(drawingsCntr).PartNestId = arDrawings(drawingsCntr - LabelLinesToSkip).PartNestId
            arDrawings(drawingsCntr).Path = arDrawings(drawingsCntr - LabelLinesToSkip).Path
            arDrawings(drawingsCntr).region = arDrawings(drawingsCntr - LabelLinesToSkip).region
            arDrawings(drawingsCntr).RotationAngle = arDrawings(drawingsCntr - LabelLinesToSkip).RotationAngle
            arDrawings(drawingsCntr).SheetId = arDrawings(drawingsCntr - LabelLinesToSkip).SheetId
            arDrawings(drawingsCntr).SymX = arDrawings(drawingsCntr - LabelLinesToSkip).SymX
            arDrawings(drawingsCntr).SymY = arDrawings(drawingsCntr - LabelLinesToSkip).SymY
            arDrawings(drawingsCntr).TextCenterX = arDrawings(drawingsCntr - LabelLinesToSkip).TextCenterX
            arDrawings(drawingsCntr).TextCenterY = arDrawings(drawingsCntr - LabelLinesToSkip).TextCenterY
            arDrawings(drawingsCntr).TextPath = arDrawings(drawingsCntr - LabelLinesToSkip).TextPath
            arDrawings(drawingsCntr).VecX = arDrawings(drawingsCntr - LabelLinesToSkip).VecX
            arDrawings(drawingsCntr).VecY = arDrawings(drawingsCntr - LabelLinesToSkip).VecY
            arDrawings(drawingsCntr).WasClicked = arDrawings(drawingsCntr - LabelLinesToSkip).WasClicked
            arDrawings(drawingsCntr).WMFFilePath = arDrawings(drawingsCntr - LabelLinesToSkip).WMFFilePath
            arDrawings(drawingsCntr).LabelInfo1 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo1
            arDrawings(drawingsCntr).LabelInfo2 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo2
            arDrawings(drawingsCntr).LabelInfo3 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo3
            arDrawings(drawingsCntr).LabelInfo4 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo4
            arDrawings(drawingsCntr).LabelInfo5 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo5
            arDrawings(drawingsCntr).LabelInfo6 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo6
            arDrawings(drawingsCntr).LabelInfo7 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo7
            arDrawings(drawingsCntr).LabelInfo8 = arDrawings(drawingsCntr - LabelLinesToSkip).LabelInfo8
            arDrawings(drawingsCntr).LabelMultiplier = arDrawings(drawingsCntr - LabelLinesToSkip).LabelMultiplier
            ' The copy belongs to the run's nest passed in, not to the nest of the drawing it was
            ' copied from.
            arDrawings(drawingsCntr).NestId = nestId
        Else
            PartPrintedDictionary.Add(drawingsCntr, False)
            arDrawings(drawingsCntr) = New clsDrawing()
            arDrawings(drawingsCntr).ColorIndex = arDrawings(drawingsCntr - 1).ColorIndex
            arDrawings(drawingsCntr).Filename = arDrawings(drawingsCntr - 1).Filename
            arDrawings(drawingsCntr).Index = arDrawings(drawingsCntr - 1).Index
            arDrawings(drawingsCntr).LabelQty = (arDrawings(drawingsCntr - 1).LabelQty)
            arDrawings(drawingsCntr).MatDesc = arDrawings(drawingsCntr - 1).MatDesc
            arDrawings(drawingsCntr).MouseOver = arDrawings(drawingsCntr - 1).MouseOver
            arDrawings(drawingsCntr).PartCenterX = arDrawings(drawingsCntr - 1).PartCenterX
            arDrawings(drawingsCntr).PartCenterY = arDrawings(drawingsCntr - 1).PartCenterY
            arDrawings(drawingsCntr).PartDesc = arDrawings(drawingsCntr - 1).PartDesc
            arDrawings(drawingsCntr).PartName = arDrawings(drawingsCntr - 1).PartName
            arDrawings(drawingsCntr).PartNestId = arDrawings(drawingsCntr - 1).PartNestId
            arDrawings(drawingsCntr).Path = arDrawings(drawingsCntr - 1).Path
            arDrawings(drawingsCntr).region = arDrawings(drawingsCntr - 1).region
            arDrawings(drawingsCntr).RotationAngle = arDrawings(drawingsCntr - 1).RotationAngle
            ' Associated new label info to the original part
            arDrawings(drawingsCntr).SheetId = (arDrawings(drawingsCntr - 1).SheetId)
            arDrawings(drawingsCntr).SymX = arDrawings(drawingsCntr - 1).SymX
            arDrawings(drawingsCntr).SymY = arDrawings(drawingsCntr - 1).SymY
            arDrawings(drawingsCntr).TextCenterX = arDrawings(drawingsCntr - 1).TextCenterX
            arDrawings(drawingsCntr).TextCenterY = arDrawings(drawingsCntr - 1).TextCenterY
            arDrawings(drawingsCntr).TextPath = arDrawings(drawingsCntr - 1).TextPath
            arDrawings(drawingsCntr).VecX = arDrawings(drawingsCntr - 1).VecX
            arDrawings(drawingsCntr).VecY = arDrawings(drawingsCntr - 1).VecY
            arDrawings(drawingsCntr).WasClicked = arDrawings(drawingsCntr - 1).WasClicked
            arDrawings(drawingsCntr).WMFFilePath = arDrawings(drawingsCntr - 1).WMFFilePath

            arDrawings(drawingsCntr).LabelInfo1 = arDrawings(drawingsCntr - 1).LabelInfo1
            arDrawings(drawingsCntr).LabelInfo2 = arDrawings(drawingsCntr - 1).LabelInfo2
            arDrawings(drawingsCntr).LabelInfo3 = arDrawings(drawingsCntr - 1).LabelInfo3
            arDrawings(drawingsCntr).LabelInfo4 = arDrawings(drawingsCntr - 1).LabelInfo4
            arDrawings(drawingsCntr).LabelInfo5 = arDrawings(drawingsCntr - 1).LabelInfo5
            arDrawings(drawingsCntr).LabelInfo6 = arDrawings(drawingsCntr - 1).LabelInfo6
            arDrawings(drawingsCntr).LabelInfo7 = arDrawings(drawingsCntr - 1).LabelInfo7
            arDrawings(drawingsCntr).LabelInfo8 = arDrawings(drawingsCntr - 1).LabelInfo8
            arDrawings(drawingsCntr).LabelMultiplier = arDrawings(drawingsCntr - 1).LabelMultiplier
            ' Truncation drops any fractional copy suffix, so a previous drawing with NestId
            ' 3.2003 still yields nest number 3.
            Dim nestNumber As Integer = Math.Truncate(arDrawings(drawingsCntr - 1).NestId)

            ' Builds the copy's id as nestNumber, a dot, cnt, "00" and nestNumber again, then rounds
            ' it to six decimals with no digit grouping. For nestNumber 3 and cnt 2 this gives "3.2003",
            ' formatted as "3.200300" and stored as 3.2003. A cnt of 10 gives 3.10003, which stays
            ' distinct from cnt 1 (3.1003).
            Dim copyNestId As String = FormatNumber(nestNumber & "." & cnt & "00" & nestNumber, 6, TriState.UseDefault, TriState.UseDefault, TriState.False)
            arDrawings(drawingsCntr).NestId = CDbl(copyNestId)
        End If

        ' Each drawing of a part takes the next name from that part's list and removes it, so
        ' names are handed out in drawing order. The list must hold at least as many names as
        ' there are drawings of that part that reach this point.
        If RCIMLabelingEnabled Then
            If PartLabelDictionary.ContainsKey(arDrawings(drawingsCntr).PartNestId) Then
                Dim labels As System.Collections.Generic.List(Of String) = PartLabelDictionary(arDrawings(drawingsCntr).PartNestId)
                arDrawings(drawingsCntr).RCIMLabelFile = labels(0) & ".png"
                labels.RemoveAt(0)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Appends one copy of the previous drawing for a label multiplier and consumes the label line
    ''' belonging to it without parsing it. The copy's NestId depends on the form field i, so this
    ''' must be called from the loop in Process_LabelMultiplier_Outside_Loop.
    ''' </summary>
    Private Sub Process_LabelMultiplier_Inside_Loop(ByRef drawingsCntr As Integer, ByRef prevNestID As Integer)
        labelLine = srLabelFile.ReadLine()
        drawingsCntr = drawingsCntr + 1
        PartPrintedDictionary.Add(drawingsCntr, False)
        arDrawings(drawingsCntr) = New clsDrawing()
        arDrawings(drawingsCntr).ColorIndex = arDrawings(drawingsCntr - 1).ColorIndex
        arDrawings(drawingsCntr).Filename = arDrawings(drawingsCntr - 1).Filename
        arDrawings(drawingsCntr).Index = arDrawings(drawingsCntr - 1).Index
        arDrawings(drawingsCntr).LabelQty = (arDrawings(drawingsCntr - 1).LabelQty)
        arDrawings(drawingsCntr).MatDesc = arDrawings(drawingsCntr - 1).MatDesc
        arDrawings(drawingsCntr).MouseOver = arDrawings(drawingsCntr - 1).MouseOver

        If mShowRepeatedNests Then
            ' i is the copy counter of Process_LabelMultiplier_Outside_Loop. When i is 0 the copy
            ' takes prevNestID. Otherwise it adds i / 10 + 0.1 to the previous drawing's id, so
            ' i = 1 adds 0.2.
            If i = 0 Then
                arDrawings(drawingsCntr).NestId = prevNestID
            Else
                ' The additions build on each other. For prevNestID 4 and three copies the ids are
                ' 4, then about 4.2, then about 4.5, since i = 2 adds 0.3 to 4.2.
                arDrawings(drawingsCntr).NestId = arDrawings(drawingsCntr - 1).NestId + CSng(i / 10 + 0.1)
            End If
        Else

            If i = 0 Then
                arDrawings(drawingsCntr).NestId = prevNestID
            Else
                arDrawings(drawingsCntr).NestId = arDrawings(drawingsCntr - 1).NestId + CSng(i / 10 + 0.1)
            End If

        End If

        arDrawings(drawingsCntr).PartCenterX = arDrawings(drawingsCntr - 1).PartCenterX
        arDrawings(drawingsCntr).PartCenterY = arDrawings(drawingsCntr - 1).PartCenterY
        arDrawings(drawingsCntr).PartDesc = arDrawings(drawingsCntr - 1).PartDesc
        arDrawings(drawingsCntr).PartName = arDrawings(drawingsCntr - 1).PartName
        arDrawings(drawingsCntr).PartNestId = arDrawings(drawingsCntr - 1).PartNestId
        arDrawings(drawingsCntr).Path = arDrawings(drawingsCntr - 1).Path
        arDrawings(drawingsCntr).region = arDrawings(drawingsCntr - 1).region
        arDrawings(drawingsCntr).RotationAngle = arDrawings(drawingsCntr - 1).RotationAngle
        arDrawings(drawingsCntr).SheetId = arDrawings(drawingsCntr - 1).SheetId
        arDrawings(drawingsCntr).SymX = arDrawings(drawingsCntr - 1).SymX
        arDrawings(drawingsCntr).SymY = arDrawings(drawingsCntr - 1).SymY
        arDrawings(drawingsCntr).TextCenterX = arDrawings(drawingsCntr - 1).TextCenterX
        arDrawings(drawingsCntr).TextCenterY = arDrawings(drawingsCntr - 1).TextCenterY
        arDrawings(drawingsCntr).TextPath = arDrawings(drawingsCntr - 1).TextPath
        arDrawings(drawingsCntr).VecX = arDrawings(drawingsCntr - 1).VecX
        arDrawings(drawingsCntr).VecY = arDrawings(drawingsCntr - 1).VecY
        arDrawings(drawingsCntr).WasClicked = arDrawings(drawingsCntr - 1).WasClicked
        arDrawings(drawingsCntr).WMFFilePath = arDrawings(drawingsCntr - 1).WMFFilePath
        arDrawings(drawingsCntr).LabelInfo1 = arDrawings(drawingsCntr - 1).LabelInfo1
        arDrawings(drawingsCntr).LabelInfo2 = arDrawings(drawingsCntr - 1).LabelInfo2
        arDrawings(drawingsCntr).LabelInfo3 = arDrawings(drawingsCntr - 1).LabelInfo3
        arDrawings(drawingsCntr).LabelInfo4 = arDrawings(drawingsCntr - 1).LabelInfo4
        arDrawings(drawingsCntr).LabelInfo5 = arDrawings(drawingsCntr - 1).LabelInfo5
        arDrawings(drawingsCntr).LabelInfo6 = arDrawings(drawingsCntr - 1).LabelInfo6
        arDrawings(drawingsCntr).LabelInfo7 = arDrawings(drawingsCntr - 1).LabelInfo7
        arDrawings(drawingsCntr).LabelInfo8 = arDrawings(drawingsCntr - 1).LabelInfo8
        arDrawings(drawingsCntr).LabelMultiplier = arDrawings(drawingsCntr - 1).LabelMultiplier


        ' Takes the part's next label image name, in the same way as
        ' Process_For_Loop_Advance_Labels.
        If RCIMLabelingEnabled Then
            If PartLabelDictionary.ContainsKey(arDrawings(drawingsCntr).PartNestId) Then
                Dim labels As System.Collections.Generic.List(Of String) = PartLabelDictionary(arDrawings(drawingsCntr).PartNestId)
                arDrawings(drawingsCntr).RCIMLabelFile = labels(0) & ".png"
                labels.RemoveAt(0)
            End If
        End If
    End Sub
    Private Sub Process_LabelMultiplier_Outside_Loop(ByRef copies As Integer, ByRef drawingsCntr As Integer, prevNestId As Integer)
        ' Appends one drawing per copy. A count of zero or less appends none.
        ' The counter is the form's field i, which Process_LabelMultiplier_Inside_Loop reads.
        For i = 0 To (copies - 1)
            ' drawingsCntr is passed on ByRef, so each call appends after the last and the caller
            ' ends up holding the index of the final copy.
            Process_LabelMultiplier_Inside_Loop(drawingsCntr, prevNestId)
        Next i
    End Sub

    ''' <summary>
    ''' Prints the drawings of the displayed nest in array order. For each drawing the routine is
    ''' chosen as the new format when bShopFitters is set, else the RCIM label when that is enabled,
    ''' else the plain label.
    ''' </summary>
    Private Sub PrintSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintSheetToolStripMenuItem.Click
        Dim answer As DialogResult
        answer = MessageBox.Show("Would you like to print all the labels on the current page?", "Important Question",
                                       MessageBoxButtons.YesNo)
        If answer = Windows.Forms.DialogResult.Yes Then
            For x = 0 To arDrawings.Length - 1
                ' Equality is exact, so a copy whose id was given a fractional part prints only
                ' when displayNestId has that same value.
                If arDrawings(x).NestId = displayNestId Then
                    If bShopFitters Then
                        PrintLabelNewFormat(x)
                    Else
                        If RCIMLabelingEnabled Then
                            PrintRCIMLabel(x)
                        Else
                            PrintLabel(x)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Prints every entry of arDrawings, including every copy and every nest, with the same choice
    ''' of routine as the sheet print.
    ''' </summary>
    Private Sub PrintJobToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles PrintJobToolStripMenuItem1.Click
        Dim answer As DialogResult
        answer = MessageBox.Show("Would you like to print all the labels in the current job?", "Important Question",
                                           MessageBoxButtons.YesNo)
        If answer = Windows.Forms.DialogResult.Yes Then
            For x = 0 To arDrawings.Length - 1
                If bShopFitters Then
                    PrintLabelNewFormat(x)
                Else
                    If RCIMLabelingEnabled Then
                        PrintRCIMLabel(x)
                    Else
                        PrintLabel(x)
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        MessageBox.Show("Touch-N-Print " & BuildYear & System.Environment.NewLine &
                        "Version Number: " & BuildVersion & System.Environment.NewLine &
                        "Build Date: " & BuildDate & System.Environment.NewLine & System.Environment.NewLine &
            "Copyright© Example Software, Inc. All rights reserved. Example Software, Inc. reserves the right to make changes, alterations and substitutions to the software, components or other information presented in this web site or within documents distributed through this site without prior notice ",
                        "Build Information",
                        MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Opens the help file beside the executable through the shell; any failure, not only a missing
    ''' file, shows the not-found message.
    ''' </summary>
    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem.Click
        Try
            Process.Start(IO.Path.Combine(Application.StartupPath, "TouchNPrintHelp.chm"))
        Catch
            MessageBox.Show("Touch-n-Print Help File Cannot Be Found", "Touch-n-Print Help File")
        End Try
    End Sub

    ''' <summary>
    ''' Prints one label per distinct drawing file. It lists the directory of the first drawing's
    ''' WMF file and, for each file there, prints the first drawing whose WMFFilePath matches it,
    ''' ignoring case. Drawings whose WMF file is absent or in another directory get no label, and
    ''' labels come out in the order GetFiles returns the files.
    ''' </summary>
    Private Sub Print1LabelPerPartToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Print1LabelPerPartToolStripMenuItem.Click
        Dim answer As DialogResult
        answer = MessageBox.Show("Would you like to print 1 label for each distinct part in the current job?",
                                       "Important Question",
                                       MessageBoxButtons.YesNo)
        If answer = Windows.Forms.DialogResult.Yes AndAlso arDrawings.Length > 0 Then
            ' Grab all file names in the same directory as the drawings
            Dim filePath As String = IO.Path.GetDirectoryName(arDrawings(0).WMFFilePath)
            ' Every file in the directory is a candidate whatever its extension; only those equal
            ' to some drawing's WMFFilePath lead to a label.
            Dim fileNames As String() = IO.Directory.GetFiles(filePath)

            For x = 0 To fileNames.Length - 1
                For y = 0 To arDrawings.Length - 1
                    ' Each Exit For leaves only the loop over drawings, so later drawings with the
                    ' same file are skipped and the scan moves on to the next file.
                    If (String.Compare(fileNames(x), arDrawings(y).WMFFilePath, True) = 0) Then
                        If bShopFitters Then
                            PrintLabelNewFormat(y)
                            Exit For
                        Else
                            If RCIMLabelingEnabled Then
                                PrintRCIMLabel(y)
                                Exit For
                            Else
                                PrintLabel(y)
                                Exit For
                            End If
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub Print1LabelPerPartToolStripMenuItem_Paint(sender As Object, e As PaintEventArgs) Handles Print1LabelPerPartToolStripMenuItem.Paint

    End Sub
    ''' <summary>
    ''' Builds the job from the newer sym files, &lt;task&gt;\&lt;code&gt;_sym.xml for each
    ''' material code. A legacy job is left to BuildNest.
    ''' </summary>
    Private Function BuildNewNest() As String
        If isLegacy Then
            Return BuildNest()
        End If
        ' SymList has to be filled before BuildDrawings(False), which looks stock sheets up in it
        ' by material position.
        SymList = LoadSYMData()
        Return BuildDrawings(False)
    End Function

    ''' <summary>
    ''' Builds the job from the legacy text sym files, &lt;task&gt;\&lt;code&gt;.sym.
    ''' </summary>
    Private Function BuildNest() As String
        Return BuildDrawings(True)
    End Function

    ''' <summary>
    ''' Reads the label file, one line per label, into arDrawings and each sheet into nestArr, and
    ''' lists the nests in cboNests. A sheet starts where the sheet id (field 7) changes; its size
    ''' and the placement of each of its parts come from the legacy sym file of its material or
    ''' from SymList. The lines of one part follow each other: the part, its multiplier copies,
    ''' then the same for each further run of the sheet. Returns "" when the job is built, or the
    ''' message to show.
    ''' </summary>
    Private Function BuildDrawings(ByVal legacy As Boolean) As String
        ' Returns before any state is touched, so the previous job stays as it was.
        If Not File.Exists(mstrLabelTxtPath) Then
            Return "The label file " & mstrLabelTxtPath & " cannot be found."
        End If
        ' Painting stays off while the arrays are rebuilt and is turned back on only at the end of
        ' a successful build; every early return and exception leaves it off.
        canPaint = False
        ' Each drawing index is added with Dictionary.Add, which throws on a key already present,
        ' so the map from the last build must be emptied first.
        PartPrintedDictionary.Clear()

        Dim srSym As StreamReader = Nothing
        Dim symLine As String = ""
        Dim symData() As String = Nothing
        Dim symSheetsToRun As Integer = 1
        Dim stock As StockGeometry = Nothing
        ' Starts at -1 so that adding nestsOfSheet (1) for the first XML sheet gives 0; a change
        ' of material also resets it to 0.
        Dim stockIndex As Integer = -1
        Dim partIndex As Integer = 0
        Dim strPrevSheetId As String = Nothing
        Dim strMatDesc As String = ""
        Dim matCodeIndex As Integer = -1
        ' Nests are numbered from 1, because the first sheet raises nestId from 0; this method
        ' never fills nestArr(0).
        Dim nestId As Integer = 0
        ' The number of nest slots the current sheet takes: its run count when repeated nests are
        ' shown, else 1.
        Dim nestsOfSheet As Integer = 1
        Dim sheetsToRun As Integer = 1
        Dim bNewNest As Boolean
        Dim drawingsCntr As Integer = -1
        ' Never reset, so the number it feeds into derived copy ids keeps growing across the whole
        ' job.
        Dim cnt As Integer = 0
        Dim objectToDraw As Single

        srLabelFile = New StreamReader(mstrLabelTxtPath)
        Try
            labelLine = srLabelFile.ReadLine()
            ' Stops at the end of the label file or once the last slot of the presized arDrawings
            ' has been reached.
            Do While labelLine IsNot Nothing AndAlso drawingsCntr < arDrawings.Length - 1
                labelLineData = labelLine.Split(",")
                ' A sheet starts wherever the sheet id in field 7 differs from the last sheet's.
                If labelLineData(7).Trim() <> strPrevSheetId Then
                    ' The runs of the sheet before, when each is a nest of its own, come first.
                    nestId = nestId + nestsOfSheet - 1
                    ' For a previous sheet at nest 2 with three runs shown, nestId has just become
                    ' 2 + 3 - 1 = 4, and the new sheet takes 5 below.
                    If legacy Then
                        Dim prevMatCodeIndex As Integer = matCodeIndex
                        Close_Sym_File_Open_Correct_One(strPrevSheetId, nestId, strMatDesc, matCodeIndex, srSym)
                        ' When a new sym file was opened, its first line is read. Otherwise
                        ' symLine already holds the line after the previous sheet's last
                        ' placement, where this sheet's header begins.
                        If matCodeIndex <> prevMatCodeIndex Then
                            symLine = srSym.ReadLine()
                        End If
                        nestArr(nestId) = New Nest
                        ' Header lines are handled until a Stock line. Because ProcessSYMReadLine
                        ' reads one line ahead each time, symLine ends on the sheet's first
                        ' placement line. If no further Stock line exists, splitting the Nothing
                        ' line throws, and the IOException handler does not catch that.
                        Do
                            ProcessSYMReadLine(symData, symLine, symSheetsToRun, srSym, nestArr(nestId))
                        Loop Until symData(0) = "Stock"
                    Else
                        strPrevSheetId = labelLineData(7).Trim()
                        nestId = nestId + 1
                        ' Skips the stock entries LoadSYMData repeated for the previous sheet's
                        ' runs. With stocks [A, A, B] from A's NestedQty of 2, a first sheet with
                        ' two runs takes index 0, and the next sheet of that material takes 0 + 2
                        ' = 2, which is B.
                        stockIndex = stockIndex + nestsOfSheet
                        ' strMatDesc is stored trimmed, so the material advances only where the
                        ' trimmed field 5 changes; materials must follow the order of mMatCodes.
                        If labelLineData(5).Trim() <> strMatDesc Then
                            matCodeIndex = matCodeIndex + 1
                            strMatDesc = labelLineData(5).Trim()
                            stockIndex = 0
                        End If
                        stock = SymList(matCodeIndex).StockList(stockIndex)
                        nestArr(nestId) = New Nest
                        nestArr(nestId).materialXDIM = stock.SizeX
                        nestArr(nestId).materialYDIM = stock.SizeY
                    End If
                    nestArr(nestId).nestId = nestId
                    ' Counts the sheet's parts for the XML placements and restarts at 0 on each
                    ' sheet.
                    partIndex = 0
                    Process_Line_If_Sheets_To_Run(bNewNest, sheetsToRun)
                    nestsOfSheet = If(mShowRepeatedNests, sheetsToRun, 1)
                    ' Each further run of the sheet gets a nest of its own in the following slots,
                    ' made with CreateShallowCopy and given its own number.
                    For run As Integer = 1 To nestsOfSheet - 1
                        nestArr(nestId + run) = nestArr(nestId).CreateShallowCopy()
                        nestArr(nestId + run).nestId = nestId + run
                    Next
                End If

                ' Fields read below: 0 part name, 1 description, 2 quantity, 3 part nest id, 4
                ' material description, 6 multiplier, 7 sheet id, 9 vector file name, 11 to 18
                ' label texts. Field 5 is the material and field 10 the run count, so every line
                ' needs at least 19 fields.
                drawingsCntr = drawingsCntr + 1
                PartPrintedDictionary.Add(drawingsCntr, False)
                arDrawings(drawingsCntr) = New clsDrawing()
                With arDrawings(drawingsCntr)
                    .PartName = labelLineData(0).Trim()
                    .PartDesc = labelLineData(1).Trim()
                    ' The labelPrefixs prefix is stripped before parsing, so what is left of the
                    ' quantity field must be a plain integer.
                    .LabelQty = Convert.ToInt32(labelLineData(2).Replace(labelPrefixs.Qty, ""))
                    .PartNestId = labelLineData(3).Replace(labelPrefixs.NestId, "").Trim()
                    .MatDesc = labelLineData(4).Trim()
                    .LabelMultiplier = Convert.ToInt32(labelLineData(6))
                    .SheetId = labelLineData(7).Trim()
                    .Filename = IO.Path.Combine(mstrAnestPartPath, labelLineData(9).Trim())
                    .LabelInfo1 = labelLineData(11).Replace(labelPrefixs.Label1, "")
                    .LabelInfo2 = labelLineData(12).Replace(labelPrefixs.Label2, "")
                    .LabelInfo3 = labelLineData(13).Replace(labelPrefixs.Label3, "")
                    .LabelInfo4 = labelLineData(14).Replace(labelPrefixs.Label4, "")
                    .LabelInfo5 = labelLineData(15)
                    .LabelInfo6 = labelLineData(16)
                    .LabelInfo7 = labelLineData(17)
                    .LabelInfo8 = labelLineData(18)
                    ' The WMF file is found from the part name without its part prefix, so all
                    ' labels of one part share a file.
                    .WMFFilePath = mstrWMFPath & .PartName.Replace(labelPrefixs.Part, "") & ".wmf"
                    .NestId = nestId
                    If legacy Then
                        ' A placement line: Part SymX SymY RotationAngle PartCenterX PartCenterY
                        symData = symLine.Split(" ")
                        .SymX = CSng(Convert.ToDouble(symData(1)))
                        .SymY = CSng(Convert.ToDouble(symData(2)))
                        .RotationAngle = CSng(Convert.ToDouble(symData(3)))
                        .PartCenterX = CSng(Convert.ToDouble(symData(4)))
                        .PartCenterY = CSng(Convert.ToDouble(symData(5)))
                        ' Moves to the next placement line. After the sheet's last part this is
                        ' the next sheet's header, which the Do loop above picks up.
                        symLine = srSym.ReadLine()
                    Else
                        ' Parts are taken in the order the sheet's part lines appear in the label
                        ' file, since copies and further runs do not advance partIndex.
                        .SymX = stock.Parts(partIndex).X
                        .SymY = stock.Parts(partIndex).Y
                        .RotationAngle = stock.Parts(partIndex).Rotation
                        .PartCenterX = stock.Parts(partIndex).CenterX
                        .PartCenterY = stock.Parts(partIndex).CenterY
                    End If
                End With
                partIndex = partIndex + 1
                ' The vector file must be read before TransformPart, which works on the path this
                ' fills and on the VecX and VecY it sets.
                OpenAndProcessVecFile(drawingsCntr, objectToDraw)
                TransformPart(drawingsCntr)
                SetColorIndex(arDrawings(drawingsCntr).Filename, drawingsCntr)
                ' Takes the part's next label image name, in the same way as
                ' Process_For_Loop_Advance_Labels.
                If RCIMLabelingEnabled Then
                    If PartLabelDictionary.ContainsKey(arDrawings(drawingsCntr).PartNestId) Then
                        Dim labels As System.Collections.Generic.List(Of String) = PartLabelDictionary(arDrawings(drawingsCntr).PartNestId)
                        arDrawings(drawingsCntr).RCIMLabelFile = labels(0) & ".png"
                        labels.RemoveAt(0)
                    End If
                End If

                ' The part's further label lines follow this one: multiplier - 1 copies for this
                ' nest, then, for each further run, one more drawing plus its copies. With
                ' multiplier 2 and three runs that makes six drawings from six consecutive lines,
                ' the first of them read at the top of the loop.
                Dim multiplier As Integer = arDrawings(drawingsCntr).LabelMultiplier
                Process_LabelMultiplier_Outside_Loop(multiplier - 1, drawingsCntr, nestId)
                If mShowRepeatedNests Then
                    ' Each run's drawings go to that run's own nest, nestId + run.
                    For run As Integer = 1 To sheetsToRun - 1
                        Process_For_Loop_Advance_Labels(drawingsCntr, cnt, multiplier, nestId + run, labelLineData)
                        Process_LabelMultiplier_Outside_Loop(multiplier - 1, drawingsCntr, nestId + run)
                    Next
                Else
                    ' The labels of the further runs are printable but not drawn.
                    For copy As Integer = 1 To (sheetsToRun - 1) * multiplier
                        ' For sheetsToRun 3 and multiplier 2 this appends four more drawings, each
                        ' copied from the one before with an id derived from this nest's number.
                        Process_For_Loop_Advance_Labels(drawingsCntr, cnt, multiplier, nestId, labelLineData)
                    Next
                End If
                ' Read here rather than at the top of the loop, so the helpers above can consume
                ' the part's extra label lines first.
                labelLine = srLabelFile.ReadLine()
            Loop
            ' A job counts as built only if every slot of arDrawings was filled; otherwise
            ' painting stays off and this message is returned.
            If drawingsCntr < arDrawings.Length - 1 Then
                Return "The label file " & mstrLabelTxtPath & " holds fewer than " & arDrawings.Length & " labels."
            End If
        Catch ex As IOException
            Return ex.Message
        Finally
            srLabelFile.Close()
            If srSym IsNot Nothing Then
                srSym.Close()
            End If
        End Try

        ' The last sheet's extra run nests count too: a final sheet at nest 5 with two runs shown
        ' gives 6.
        totalNests = nestId + nestsOfSheet - 1
        cboNests.Items.Clear()
        ' Nests 1 to totalNests are listed as "Nest n: X x Y", so combo item k - 1 belongs to
        ' nestArr(k).
        For n As Integer = 1 To totalNests
            cboNests.Items.Add("Nest " & n & ": " & nestArr(n).materialXDIM & " x " & nestArr(n).materialYDIM)
        Next
        NestIndexLabel.Text = "1: of " & totalNests & " nests"
        canPaint = True
        Return ""
    End Function

    ''' <summary>
    ''' Loads one result per entry of mMatCodes, in the same order, so BuildDrawings can find a
    ''' material's stock by position alone.
    ''' </summary>
    Private Function LoadSYMData() As Generic.List(Of GeometricInsertionResults)
        Dim symList As New Generic.List(Of GeometricInsertionResults)
        'LOAD SYM FILE(S)

        For Each symFile As String In mMatCodes
            Dim xmlSerializer As New XmlSerializer(GetType(GeometricInsertionResults))
            Dim symResults As GeometricInsertionResults
            ' A file that cannot be read or deserialized leaves Nothing in its place, so the list
            ' still lines up with mMatCodes, and a sheet of that material makes BuildNewNest
            ' throw, which sends DisplayNest to the legacy files.
            Try
                Using reader As TextReader = New StreamReader(mstrAnestTaskPath & "\" & symFile & "_sym.xml")
                    symResults = CType(xmlSerializer.Deserialize(reader), GeometricInsertionResults)
                End Using
                ' IRStockList entries follow the regular stock entries, and sheets of the material
                ' are counted through both lists in that order.
                symResults.StockList.AddRange(symResults.IRStockList)

                ' With repeated nests each stock entry is repeated NestedQty times, giving each
                ' run of a sheet its own slot. For A with NestedQty 2 and B with 1 the list
                ' becomes [A, A, B], and an entry with NestedQty 0 drops out.
                If mShowRepeatedNests Then
                    Dim newStockArray As New Generic.List(Of StockGeometry)
                    For Each Stock As StockGeometry In symResults.StockList
                        For i As Integer = 0 To Stock.NestedQty - 1
                            newStockArray.Add(Stock)
                        Next
                    Next
                    symResults.StockList = newStockArray
                End If

                symList.Add(symResults)

            Catch ex As Exception
                symList.Add(Nothing)
            End Try

        Next

        Return symList

    End Function

End Class
