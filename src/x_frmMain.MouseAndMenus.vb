' Mouse and menu handling for the main form: it paints a rotated rectangle with a triangle marker,
' hit-tests clicks and pointer moves against the regions in arDrawings for the nest on display,
' prints labels by the LabelsToPrint mode, and opens job files and settings. MouseMove and
' MouseClick share the flags bIn, bRefresh and bRefreshOneTime, which decide when the form
' repaints. MouseMove also stores toolTipPart, toolTipFileName and toolTipQty, which a later
' right-click shows. Opening a job clears the print history, passes the job's values to ShowMe and
' then calls DisplayNest.
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Collections
Imports System.IO


Partial Public Class x_frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rotates g by angle degrees about the centre of r, then draws r with a filled triangle whose
    ''' base is r's bottom edge and whose apex is the middle of its top edge. For r = (10, 20, 40,
    ''' 30), the points are (10, 50), (30, 20) and (50, 50).
    ''' </summary>
    Public Sub RotateRectangle(ByVal g As Graphics, ByVal r As Rectangle, ByVal angle As Single, wasClicked As Boolean)
        Dim path As GraphicsPath
        Dim p1 As Point
        Dim p2 As Point
        Dim p3 As Point

        Using matrix As New Drawing2D.Matrix
            matrix.RotateAt(angle, New _
                PointF(r.Left + (r.Width / 2), _
                    r.Top + (r.Height / 2)))
            ' Assigning the matrix replaces any transform already on g rather than adding to it,
            ' so the rotation is always relative to the untransformed surface.
            g.Transform = matrix

            p1 = New Point(r.X, r.Y + r.Height)
            p2 = New Point(r.X + r.Width / 2, r.Y)
            p3 = New Point(r.X + r.Width, r.Y + r.Height)

            path = New GraphicsPath
            path.AddLine(p1.X, p1.Y, p2.X, p2.Y)
            path.AddLine(p2.X, p2.Y, p3.X, p3.Y)
            path.CloseFigure()

            ' Only mode "0" paints clicked parts black; in every other mode, and for parts not
            ' clicked, the shape is painted white.
            If mySettings.LabelsToPrint = "0" And wasClicked Then
                g.DrawRectangle(Pens.Black, r)
                g.FillPath(Brushes.Black, path)
            Else
                g.DrawRectangle(Pens.White, r)
                g.FillPath(Brushes.White, path)
            End If

            ' Resetting here keeps the rotation from affecting anything the caller draws next with
            ' the same Graphics.
            g.ResetTransform()
            path.Dispose()
        End Using

    End Sub


    ''' <summary>
    ''' A left click prints labels for each drawing on the displayed nest whose region holds the
    ''' point, so overlapping regions are each handled. A right click opens a modal window with the
    ''' part details from the last mouse move.
    ''' </summary>
    Private Sub Form1_MouseClick(ByVal sender As Object,
        ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles Me.MouseClick

        Dim i As Integer
        Dim result As DialogResult
        Dim j As Integer
        Dim printLabel As Boolean

        If e.Button = MouseButtons.Left Then
            'get all the labels
            'loop through these labels
            'to see which one was clicked

            'clear or set the flag so all parts don't get glowing labels
            Dim glowLabels As Boolean = False

            For i = 0 To arDrawings.Length - 1
                If Not arDrawings(i).region Is Nothing Then
                    If arDrawings(i).region.IsVisible(e.X, e.Y) Then
                        If arDrawings(i).NestId = displayNestId Then
                            printLabel = True
                            ' Print history is keyed by the drawing's index as a string. A first
                            ' click marks the part printed without asking, and a repeat click asks
                            ' before printing again.
                            If PartPrintedDictionary(CStr(i)) Then
                                result = MessageBox.Show("This label has been previously printed. Would you like to print it again?", "Label Printed", MessageBoxButtons.YesNo)
                                If result = Windows.Forms.DialogResult.Yes Then
                                    printLabel = True
                                Else
                                    printLabel = False
                                End If
                            Else
                                PartPrintedDictionary(CStr(i)) = True
                            End If
                            If printLabel Then
                                ' Mode "0" marks the part clicked, so RotateRectangle paints it
                                ' black on the next repaint. It then prints one label, in the
                                ' shop-fitters format first, the RCIM format second and the
                                ' default format otherwise.
                                If mySettings.LabelsToPrint = "0" Then
                                    If Not arDrawings(i).WasClicked Then
                                        arDrawings(i).WasClicked = True
                                        If Not bIn Then
                                            bRefreshOneTime = True
                                        End If
                                        bIn = True
                                        bRefresh = True
                                    End If
                                    If bShopFitters Then
                                        PrintLabelNewFormat(i)
                                    ElseIf RCIMLabelingEnabled Then
                                        PrintRCIMLabel(i)
                                    Else
                                        Me.PrintLabel(i)
                                    End If
                                ElseIf mySettings.LabelsToPrint = "1" Then
                                    'loop through these labels
                                    'to see which ones have the same part no
                                    For j = 0 To arDrawings.Length - 1
                                        ' Mode "1" prints for each unclicked drawing that shares
                                        ' the clicked part's PartNestId, limited to the nest on
                                        ' display.
                                        If Not arDrawings(j).WasClicked Then
                                            If arDrawings(j).PartNestId = arDrawings(i).PartNestId Then
                                                If arDrawings(j).NestId = displayNestId Then
                                                    If bShopFitters Then
                                                        PrintLabelNewFormat(i)
                                                    ElseIf RCIMLabelingEnabled Then
                                                        PrintRCIMLabel(j)
                                                    Else
                                                        Me.PrintLabel(i)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                ElseIf mySettings.LabelsToPrint = "2" Then
                                    'loop through these labels
                                    'to see which ones have the same part no
                                    For j = 0 To arDrawings.Length - 1
                                        ' Mode "2" uses the same PartNestId match but has no nest
                                        ' check, so matching drawings on every nest are printed.
                                        If Not arDrawings(j).WasClicked Then
                                            If arDrawings(j).PartNestId = arDrawings(i).PartNestId Then
                                                If bShopFitters Then
                                                    PrintLabelNewFormat(i)
                                                ElseIf RCIMLabelingEnabled Then
                                                    PrintRCIMLabel(j)
                                                Else
                                                    Me.PrintLabel(i)
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' bRefresh is not cleared in this handler, so once any hover or click has set it, each
            ' later left click repaints the form.
            If bRefresh Then Me.Refresh()

        ElseIf e.Button = MouseButtons.Right Then
            Dim tt As New frmToolTip

            ' The window opens 10 pixels right of and below the cursor, in screen coordinates.
            tt.Left = Cursor.Position.X + 10
            tt.Top = Cursor.Position.Y + 10


            tt.ShowMe(toolTipPart, toolTipFileName, "QTY: " & toolTipQty)
            ' ShowDialog blocks until the window closes, so the window is disposed only after the
            ' user dismisses it.
            tt.ShowDialog()
            tt.BringToFront()
            tt.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' bIgnoreMouse makes the handler do nothing while it is set.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If bIgnoreMouse Then Return

        Dim i As Integer
        ' Set once a part under the pointer is found, so the drawings after it keep its state.
        Dim inPart As Boolean = False

        ' The form's tooltip text is cleared on every move.
        ToolTip1.SetToolTip(Me, "")


        Try
            'get all the labels
            'loop through these labels
            'to see which one is under the mouse

            For i = 0 To arDrawings.Length - 1
                If Not arDrawings(i).region Is Nothing Then
                    ' A drawing counts as under the pointer only if it belongs to the nest on
                    ' display. Its name, file and label quantity are stored for the right-click
                    ' window.
                    If arDrawings(i).region.IsVisible(e.X, e.Y) And arDrawings(i).NestId = displayNestId Then
                        inPart = True
                        boldPart = arDrawings(i).Filename
                        ' Repainting is requested only when a drawing first gains hover, not on
                        ' each move inside it.
                        If Not arDrawings(i).MouseOver Then
                            arDrawings(i).MouseOver = True
                            If Not bIn Then
                                bRefreshOneTime = True
                            End If
                            bIn = True
                            bRefresh = True
                        End If
                        toolTipPart = arDrawings(i).PartName
                        toolTipFileName = arDrawings(i).Filename
                        toolTipQty = Convert.ToString(arDrawings(i).LabelQty)
                    Else
                        ' Before a hit is found, each miss clears boldPart and bIn. After a hit,
                        ' inPart keeps them, and bFill is cleared for every drawing missed.
                        If Not inPart Then boldPart = ""
                        ' A drawing losing hover forces one repaint. Moving from part A to part B
                        ' therefore repaints once: A's MouseOver was true, so it sets the flag.
                        If arDrawings(i).MouseOver Then bRefreshOneTime = True
                        arDrawings(i).MouseOver = False
                        If Not inPart Then bIn = False
                        bFill = False
                    End If
                End If
            Next

            ' The form repaints only when bRefreshOneTime was set during this scan, and the flag
            ' is cleared after, so moves within one part do not repaint.
            If bRefresh Then
                If bRefreshOneTime Then
                    Me.Refresh()
                    bRefreshOneTime = False
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' SelectedIndex starts at 0 and nest ids start at 1, so the third entry shows nest 3. Clicked
    ''' marks are cleared because they belong to the previous nest.
    ''' </summary>
    Private Sub cboNests_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNests.SelectedIndexChanged

        displayNestId = cboNests.SelectedIndex + 1

        For i As Integer = 0 To arDrawings.Length - 1
            arDrawings(i).WasClicked = False
        Next

        NestIndexLabel.Text = displayNestId & ": of " & totalNests & " nests"

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Only the clicked marks are cleared. No repaint is requested here, so the black markers stay
    ''' until the form next repaints.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        For i As Integer = 0 To arDrawings.Length - 1
            arDrawings(i).WasClicked = False
        Next

    End Sub

    ''' <summary>
    ''' After the settings form is shown, the print menu's visibility is read again from
    ''' HidePrintMenu.
    ''' </summary>
    Private Sub mnuFile_Settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Settings.Click

        Dim f As New frmSettings

        f.ShowMe(mySettings)

        Me.PrintToolStripMenuItem1.Visible = Not mySettings.HidePrintMenu

    End Sub
    Private Sub mnuFile_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Open.Click

        Dim fName As String
        Dim ILBLList As List(Of String)

        openFileDialog1.FileName = ""
        ' The dialog lists only .tnp files, but the branches below also accept a typed .ilbl path.
        openFileDialog1.Filter = "TnP files (*.tnp)|*.tnp"
        If mySettings.OpenFilePath <> "" Then
            openFileDialog1.InitialDirectory = mySettings.OpenFilePath
        Else
            openFileDialog1.InitialDirectory = "C:\Program Files\BraviNor.com, Inc\Touch-n-Print"
        End If

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            ResizeOnly = False

            ' The chosen path is stored before its extension is checked, so an unsupported file
            ' still replaces filename.
            filename = openFileDialog1.FileName
            prevFilename = ""

            ' A .tnp is extracted first so that Read_ILBL_File can find its .ilbl in the data
            ' folder. A .ilbl is read where it lies.
            If IO.Path.GetExtension(openFileDialog1.FileName).ToUpper = ".TNP" Then
                UnzipFile(openFileDialog1.FileName)
                ILBLList = Read_ILBL_File(openFileDialog1.FileName)
            ElseIf IO.Path.GetExtension(openFileDialog1.FileName).ToUpper = ".ILBL" Then
                ILBLList = Read_ILBL_File(openFileDialog1.FileName)
            Else
                MessageBox.Show("The file you selected is not supported by Touch-n-Print.", "Touch-n-Print", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            ' Print history is cleared only once a job file is chosen, so a cancelled dialog or
            ' an unsupported file keeps the job on screen clickable.
            PartPrintedDictionary.Clear()
            fName = IO.Path.GetFileName(openFileDialog1.FileName)

            Me.Text = "Touch-n-Print  - " & fName

            ' NoSymLegacy is reset before ShowMe runs for the new job.
            NoSymLegacy = False
            If ILBLList.Count > 7 Then
                ShowMe(ILBLList)
            Else
                ShowMe(ILBLList(0), ILBLList(1), ILBLList(2), ILBLList(3), Convert.ToInt16(ILBLList(4)), Convert.ToBoolean(ILBLList(5)), Convert.ToBoolean(ILBLList(6)))
            End If

            ' A failure while displaying the nest is reported in a message box, and loading
            ' continues.
            Try
                DisplayNest()
            Catch
                MsgBox("Display Nest Failed.")
            End Try

            ' Keeps the folder: "C:\Jobs\a.tnp" becomes "C:\Jobs". This runs even if displaying
            ' the nest failed.
            mySettings.OpenFilePath = IO.Path.GetDirectoryName(openFileDialog1.FileName)

        End If
    End Sub

    ''' <summary>
    ''' The job's ILBL values, one a line, in the order ShowMe takes them; an empty line keeps its
    ''' place. For a .tnp they come from the .ilbl of the same name that UnzipFile put into the
    ''' data folder.
    ''' </summary>
    Private Function Read_ILBL_File(ByVal fileName As String) As List(Of String)
        If IO.Path.GetExtension(fileName).ToUpper = ".TNP" Then
            ' For "C:\Jobs\a.tnp", this reads "a.ilbl" from Program.tnpDataLocation.
            fileName = IO.Path.Combine(Program.tnpDataLocation, IO.Path.GetFileNameWithoutExtension(fileName) & ".ilbl")
        End If
        Return New List(Of String)(File.ReadAllLines(fileName))
    End Function

    ''' <summary>
    ''' Unzips a .tnp archive (the job's .ilbl and its Labels\&lt;config&gt;\ folder) into the data
    ''' folder, over older copies.
    ''' </summary>
    Private Sub UnzipFile(ByVal fileName As String)
        Using archive As Compression.ZipArchive = Compression.ZipFile.OpenRead(fileName)
            For Each entry As Compression.ZipArchiveEntry In archive.Entries
                ' FullName keeps the entry's folders inside the archive, so the same tree is
                ' rebuilt under the data folder.
                Dim target As String = IO.Path.Combine(Program.tnpDataLocation, entry.FullName)
                ' The folder is created for every entry, including folder-only entries.
                Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
                ' Entries with an empty Name are folders and have nothing to extract. For files,
                ' passing True overwrites an existing copy.
                If entry.Name <> "" Then
                    Compression.ZipFileExtensions.ExtractToFile(entry, target, True)
                End If
            Next
        End Using
    End Sub

    Private Sub mnuFile_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Exit.Click
        ' Application.Exit closes every open form of the application, not just this one.
        Application.Exit()
    End Sub

    Private Sub Form1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover

    End Sub

    ''' <summary>
    ''' Any exception from SetDefaultPrinter is shown as its message text and is not passed on to
    ''' the caller.
    ''' </summary>
    Public Sub ChangeDefaultPrinter(ByVal PrinterName As String)
        Try
            SetDefaultPrinter(PrinterName)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
