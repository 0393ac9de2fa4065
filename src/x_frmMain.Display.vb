' Sets up and paints the window that shows one nest of cut parts and lets the user pick them. The
' constructor sizes the window and reads the version from the registry. Either ShowMe overload
' then stores the job paths and sizes arDrawings; the list overload can also load per-part label
' lists from a config file. Form1_Load calls DisplayNest when there are drawings. DisplayNest
' decides isLegacy, builds the nest and selects the first entry, after which Form1_Paint flips and
' scales each part of displayNestId, colours it by click and hover state, stores its screen
' region, and draws its rotation arrow, its nest id and the material outline.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class x_frmMain
    Inherits System.Windows.Forms.Form

#Region " Enumerations "

    ''' <summary>
    ''' Number of the nest being painted. It filters arDrawings by NestId and, through implicit
    ''' conversion, indexes nestArr.
    ''' </summary>
    Dim displayNestId As Single = 1

    ''' <summary>
    ''' Window size as it stood at the end of the constructor, after the settings size was applied.
    ''' </summary>
    Dim prevFormWidth As Integer = 0
    Dim prevFormHeight As Integer = 0
    Private WithEvents docToPrint As New PrintDocument

    Dim BuildYear As String = ""
    Dim BuildVersion As String = ""
    ''' <summary>
    ''' DateTime.Today is converted implicitly to a string here.
    ''' </summary>
    Dim BuildDate As String = DateTime.Today

    Dim aspectRatio = 1.7777777777777777
    Dim scaleFactor = 1
    Dim scaleToFit As Double = 0.97
    Dim monitorWidth = 0
    Dim monitorHeight = 0
    Dim largerScaleFactor = 1
    Dim prevScaleFactor = 1


    ''' <summary>
    ''' Window size used when the primary screen is narrower or shorter than the designed form.
    ''' </summary>
    Private Const MINIMUM_SCREEN_WIDTH As Integer = 800
    Private Const MINIMUM_SCREEN_HEIGHT As Integer = 600

#End Region

#Region " Structures "

    ''' <summary>
    ''' Declared with upper bound 250, so it has 251 slots (0 to 250). Both ShowMe overloads put a
    ''' new Nest in slot 0.
    ''' </summary>
    Dim nestArr(250) As Nest
    Dim bShopFitters As Boolean = False


    Public filename As String = ""
    Dim prevFilename As String = ""
    Dim ResizeOnly As Boolean = False
    Dim toolTipPart As String = ""
    Dim toolTipFileName As String = ""
    Dim toolTipQty As String = ""

    Dim mySettings As New clsSettings
#End Region

#Region " Private Variables "

    Dim offsetX As Single = 2
    Dim offsetY As Single = 14
    Dim totalNests As Integer = 0
    Dim VECOffsetY As Single = 0.0
    Private imageFile As String = ""
    Dim bIgnoreMouse As Boolean = True
    Dim colorIndex As Integer = 0

    Dim isBatch As Boolean = False
    ''' <summary>
    ''' Of these four pens, only selectedANDClickedPen is drawn with here, as the outline of a part
    ''' that is both hovered and clicked.
    ''' </summary>
    Dim defaultPen As New Pen(Color.Black, 1)
    Dim clickedPen As New Pen(Color.Green, 2)
    Dim selectedPen As New Pen(Color.Blue, 2)
    Dim selectedANDClickedPen As New Pen(Color.White, 2)
    ''' <summary>
    ''' Scratch path reused for each part in Form1_Paint: first the transformed outline, then the
    ''' anchor string, then the nest id text.
    ''' </summary>
    Dim scaledGraphics As New Drawing2D.GraphicsPath
    Dim RCIMLabelingConfig As String = ""
    Dim RCIMLabelingEnabled As Boolean = False
    ''' <summary>
    ''' Part key from the label config mapped to every label value listed for it. Lines that repeat
    ''' a key add to its list.
    ''' </summary>
    Dim PartLabelDictionary As New Dictionary(Of String, List(Of String))
    Dim PartPrintedDictionary As New Dictionary(Of String, Boolean)
    Dim tnpDataLocation As String = ""
    Dim SymList As New List(Of GeometricInsertionResults)
    Dim rcimVersion As String = ""
    Dim isLegacy As Boolean = False
    ''' <summary>
    ''' Set only by the seven-argument ShowMe. DisplayNest then forces isLegacy to True.
    ''' </summary>
    Dim NoSymLegacy As Boolean = False
    Dim currentMaterial As String = ""

#End Region

    ''' <summary>
    ''' Takes the window size from the settings, records it as the previous size, fills the label
    ''' prefixes and reads the version from the registry.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        monitorWidth = Screen.PrimaryScreen.Bounds.Width
        monitorHeight = Screen.PrimaryScreen.Bounds.Height
        ' Or does not short-circuit, so both sides are always evaluated. Either dimension being
        ' too large is enough to shrink the form.
        If monitorWidth < Me.Width Or monitorHeight < Me.Height Then
            Me.Width = MINIMUM_SCREEN_WIDTH
            Me.Height = MINIMUM_SCREEN_HEIGHT
            Me.Size = New Size(MINIMUM_SCREEN_WIDTH, MINIMUM_SCREEN_HEIGHT)
            Me.Refresh()
        End If
        ' The size from the settings is applied after the screen check, whatever that check did.
        Me.Width = mySettings.WindowWidth
        Me.Height = mySettings.WindowHeight
        Me.Refresh()
        prevFormHeight = Me.Height
        prevFormWidth = Me.Width
        ' Prefix text written in front of each label field.
        labelPrefixs.Label1 = "LABEL 1: "
        labelPrefixs.Label2 = "LABEL 2: "
        labelPrefixs.Label3 = "LABEL 3: "
        labelPrefixs.Label4 = "LABEL 4: "
        labelPrefixs.Part = "PART: "
        labelPrefixs.Desc = "DESC: "
        labelPrefixs.Qty = "QTY: "
        labelPrefixs.NestId = "NEST ID: "
        labelPrefixs.MaterialNum = "MATERIAL# "
        totalNests = 0
        NoSymLegacy = False
        ' The print menu item is shown unless the settings ask for it to be hidden.
        PrintToolStripMenuItem1.Visible = Not mySettings.HidePrintMenu
        Me.Text = "Touch-N-Print " & BuildYear
        ' Reads the version from the current user's application key, falling back to the default
        ' given when the value is missing. BuildYear is the first dot-separated segment, so
        ' A.B.C.D gives A.
        BuildVersion = CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Touch-N-Print", "Version", "20XX.0.0.1"))
        Me.BuildYear = BuildVersion.Split("."c)(0)
    End Sub

#Region " Private Methods "

#Region " Form Events "

    ''' <summary>
    ''' Sets NoSymLegacy, which makes DisplayNest treat the job as legacy. This overload sets no
    ''' label config.
    ''' </summary>
    Public Sub ShowMe(ByVal AnestTaskPath As String, ByVal AnestPartPath As String, ByVal LabelTxtPath As String, ByVal MatCodes As String, ByVal TotalDrawings As Integer, ByVal ShowRepeatedNests As Boolean, ByVal IncludePartImage As Boolean)
        RCIMLabelingEnabled = False
        ' arDrawings gets TotalDrawings slots. A count of 0 gives ReDim(-1), an empty array, and
        ' Form1_Load then skips DisplayNest.
        ReDim Me.arDrawings(TotalDrawings - 1)
        Me.nestArr(0) = New Nest
        Me.mstrLabelTxtPath = LabelTxtPath
        Me.mstrAnestTaskPath = AnestTaskPath
        Me.mstrAnestPartPath = AnestPartPath
        Me.mstrWMFPath = IO.Path.Combine(Directory.GetParent(AnestPartPath).FullName(), "wmffiles") & IO.Path.DirectorySeparatorChar
        ' The String argument becomes a Char separator, so "A=B" splits into {"A", "B"}.
        Me.mMatCodes = MatCodes.Split("=")
        Me.mShowRepeatedNests = ShowRepeatedNests
        Me.mIncludePartImage = IncludePartImage
        totalNests = 0
        NoSymLegacy = True
    End Sub

    ''' <summary>
    ''' Positional arguments: 0 task path, 1 part path, 2 label text path, 3 material codes, 4
    ''' drawing count, 5 show repeated nests, 6 include part image. Entries 7 (label config name), 8
    ''' (version) and 9 (legacy flag) are optional.
    ''' </summary>
    Public Sub ShowMe(vals As List(Of String))
        NoSymLegacy = False

        Dim AnestTaskPath As String = vals(0)
        Dim AnestPartPath As String = vals(1)
        Dim LabelTxtPath As String = vals(2)
        Dim MatCodes As String = vals(3)
        ' Convert.ToInt16 limits the count to 32767. A larger or non-numeric value throws before
        ' any field is set.
        Dim TotalDrawings As Integer = Convert.ToInt16(vals(4))
        ' Convert.ToBoolean accepts "True" or "False" in any case. Any other text throws a
        ' FormatException.
        Dim ShowRepeatedNests As Boolean = Convert.ToBoolean(vals(5))
        Dim IncludePartImage As Boolean = Convert.ToBoolean(vals(6))
        Dim rcimLabeling = ""
        If vals.Count > 7 Then
            rcimLabeling = vals(7)
        End If

        ' These locals shadow the fields of the same name and are copied into them below.
        Dim rcimVersion As String = ""

        If vals.Count > 8 Then
            rcimVersion = vals(8)
        End If

        Dim isLegacy As Boolean = False

        If vals.Count > 9 Then
            ' The string is converted to Boolean implicitly, so "True" and "False" work and other
            ' text throws.
            isLegacy = vals(9)
        End If

        RCIMLabelingEnabled = False
        ReDim Me.arDrawings(TotalDrawings - 1)
        Me.nestArr(0) = New Nest
        Me.mstrLabelTxtPath = LabelTxtPath
        Me.mstrAnestTaskPath = AnestTaskPath
        Me.mstrAnestPartPath = AnestPartPath
        Me.mstrWMFPath = IO.Path.Combine(Directory.GetParent(AnestPartPath).FullName(), "wmffiles") & IO.Path.DirectorySeparatorChar
        Me.mMatCodes = MatCodes.Split("=")
        Me.mShowRepeatedNests = ShowRepeatedNests
        Me.mIncludePartImage = IncludePartImage
        totalNests = 0


        ' An empty config name leaves labeling off.
        RCIMLabelingConfig = rcimLabeling

        Me.rcimVersion = rcimVersion
        Me.isLegacy = isLegacy

        ' The config file lives at tnpDataLocation\Labels\<name>\<name>.txt. When it is missing,
        ' labeling stays enabled with no entries loaded.
        If RCIMLabelingConfig <> "" Then
            RCIMLabelingEnabled = True
            Try
                tnpDataLocation = Program.tnpDataLocation
                If (File.Exists(tnpDataLocation & "\Labels\" & RCIMLabelingConfig & "\" & RCIMLabelingConfig & ".txt")) Then

                    Using sr As StreamReader = New StreamReader(tnpDataLocation & "\Labels\" & RCIMLabelingConfig & "\" & RCIMLabelingConfig & ".txt")
                        Dim line As String

                        line = sr.ReadLine()
                        While (line IsNot Nothing)
                            ' Each line is split on commas: field 0 is the part key, and field 1
                            ' is appended to that key's list. For example, "P100,L1" and "P100,L2"
                            ' give P100 → {L1, L2}. A line without a comma throws at temp(1), and
                            ' the Catch below handles it.
                            Dim temp = line.Split(",")
                            ' The dictionary is never cleared here, so a second call adds to the
                            ' lists left by the first.
                            If PartLabelDictionary.ContainsKey(temp(0)) = False Then
                                Dim tempList As New List(Of String)

                                tempList.Add(temp(1))

                                PartLabelDictionary.Add(temp(0), tempList)
                            Else
                                Dim tempList As List(Of String) = PartLabelDictionary(temp(0))

                                tempList.Add(temp(1))
                            End If

                            line = sr.ReadLine()
                        End While
                    End Using

                End If
            Catch e As Exception
                ' A read error is shown, and the form carries on without the remaining entries.
                MessageBox.Show("The file could not be read:" & Environment.NewLine & e.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Decides isLegacy from the version and the flags set by ShowMe. It then builds the nest,
    ''' falling back to BuildNest if BuildNewNest throws. A returned error message is shown and the
    ''' form closes.
    ''' </summary>
    Public Sub DisplayNest()
        Dim errMessage As String = ""
        Try
            ' With no version from ShowMe, the value is read from the registry, using the default
            ' shown when the value is absent.
            If rcimVersion = "" Then
                rcimVersion = CType(Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM",
                                      "CurrentVersion", "2018.1.0.0"), String)
            End If


            Dim currentRCIMFirstSymVersion As String = "2019.6.1.51"
            Dim greaterThanCurrent As Boolean = False
            If rcimVersion <> "" Then
                ' The version and the constant are passed as dot-split arrays, with comparison
                ' starting at index 0.
                greaterThanCurrent = CompareVersion(rcimVersion.Split("."c), currentRCIMFirstSymVersion.Split("."c), 0)
            End If

            ' The seven-argument ShowMe always forces legacy. When CompareVersion returns True,
            ' isLegacy keeps the value ShowMe stored. Otherwise, a first segment of "2019" means
            ' not legacy, and any other first segment means legacy, so "2018.1.0.0" gives True.
            If NoSymLegacy = True Then
                isLegacy = True
            ElseIf rcimVersion IsNot "" Then
                If greaterThanCurrent = True Then
                Else
                    If rcimVersion.Split("."c)(0) = "2019" Then
                        isLegacy = False
                    Else
                        isLegacy = True
                    End If
                End If
            Else
                isLegacy = True
            End If

            ' Any exception from BuildNewNest falls through to BuildNest. If that also throws,
            ' only a message box is shown, errMessage stays empty, and the form carries on.
            errMessage = BuildNewNest()
        Catch

            Try
                errMessage = BuildNest()
            Catch ex As Exception
                MessageBox.Show("Error Building Display Nest", "Touch-N-Print")
            End Try
        End Try

        ' The flag is cleared once building finishes and set back to True before the form closes
        ' on an error.
        bIgnoreMouse = False
        If errMessage.Length > 0 Then
            MessageBox.Show(errMessage)
            bIgnoreMouse = True
            Me.Close()
            Exit Sub
        End If

        ' The first nest is selected only when the combo box has entries. Refresh then forces a
        ' repaint.
        If cboNests.Items.Count > 0 Then
            cboNests.SelectedIndex = 0
        End If
        Me.Refresh()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Touch-n-Print "
        ' The result is kept in bShopFitters for later use.
        bShopFitters = DetermineLabelFormat()
        colorIndex = 0
        Me.BackColor = Color.Black
        ' The length test assumes arDrawings has already been sized, which ShowMe does.
        If Not Me.arDrawings.Length = 0 Then
            Try
                DisplayNest()
            Catch
                MsgBox("Display Nest Failed")
            End Try
        End If
    End Sub

    Dim canPaint As Boolean = False
    Private Sub Form1_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
    End Sub

    Dim canPrint As Boolean = True
    ''' <summary>
    ''' Every drawing whose NestId matches displayNestId is painted, its screen region is stored for
    ''' later use, and its rotation arrow and nest id are drawn. The material outline comes last.
    ''' </summary>
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The Graphics is kept even when painting is suppressed below.
        graphx = e.Graphics
        If (canPaint = False) Then
            Return
        End If
        Dim idx As Integer
        Dim graphx_Transform As Drawing2D.Matrix
        Dim textTransform As Drawing2D.Matrix
        Dim highlightPen = New Pen(Color.SlateGray, 2)
        ' The matrix flips y around a baseline 80 pixels above the bottom: y' = (ClientSize.Height
        ' - 80) - y. With height 600 and scaleFactor 2, model point (10, 100) scales to (20, 200)
        ' and lands at (20, 320).
        graphx_Transform = New Drawing2D.Matrix(1, 0, 0, -1, 0, Me.ClientSize.Height - 80)
        textTransform = New Drawing2D.Matrix(1, 0, 0, -1, 0, Me.ClientSize.Height - 80)
        ' This runs before the Scale call below, which reads scaleFactor.
        Call ComputeScaleFactor(Me.displayNestId)
        ' Matrix.Scale prepends by default, so points are scaled first and then flipped.
        ' textTransform gets no scale because the text anchor below is already multiplied by
        ' scaleFactor.
        graphx_Transform.Scale(scaleFactor, scaleFactor)
        For idx = 0 To arDrawings.Length - 1
            If arDrawings(idx).NestId = displayNestId Then
                ' The previous path is disposed and replaced by a clone, so each stored Path stays
                ' in model units and only the copy is transformed.
                scaledGraphics.Dispose()
                scaledGraphics = arDrawings(idx).Path.Clone()
                scaledGraphics.Transform(graphx_Transform)
                ' There are four states. Hovered and clicked gets a white outline plus a colour
                ' fill. Clicked gets a fill only. Hovered gets a 3-pixel outline in its colour.
                ' Anything else gets a 1-pixel stock pen. ColorIndex values outside 0 to 18 get no
                ' colour in any state.
                If arDrawings(idx).MouseOver = True AndAlso arDrawings(idx).WasClicked = True Then
                    graphx.DrawPath(selectedANDClickedPen, scaledGraphics)
                    If (idx < arDrawings.Length) Then
                        If (arDrawings(idx).ColorIndex = 0) Then
                            graphx.FillPath(Brushes.Red, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 1) Then
                            graphx.FillPath(Brushes.Yellow, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 2) Then
                            graphx.FillPath(Brushes.Green, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 3) Then
                            graphx.FillPath(Brushes.Cyan, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 4) Then
                            graphx.FillPath(Brushes.Blue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 5) Then
                            graphx.FillPath(Brushes.Chocolate, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 6) Then
                            graphx.FillPath(Brushes.White, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 7) Then
                            graphx.FillPath(Brushes.MediumOrchid, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 8) Then
                            graphx.FillPath(Brushes.SteelBlue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 9) Then
                            graphx.FillPath(Brushes.Salmon, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 10) Then
                            graphx.FillPath(Brushes.DeepPink, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 11) Then
                            graphx.FillPath(Brushes.SeaGreen, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 12) Then
                            graphx.FillPath(Brushes.DarkTurquoise, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 13) Then
                            graphx.FillPath(Brushes.MediumTurquoise, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 14) Then
                            graphx.FillPath(Brushes.BlueViolet, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 15) Then
                            graphx.FillPath(Brushes.HotPink, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 16) Then
                            graphx.FillPath(Brushes.DarkKhaki, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 17) Then
                            graphx.FillPath(Brushes.CornflowerBlue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 18) Then
                            graphx.FillPath(Brushes.Gold, scaledGraphics)
                        End If
                    End If
                ElseIf arDrawings(idx).WasClicked = True Then
                    If (idx < arDrawings.Length) Then
                        If (arDrawings(idx).ColorIndex = 0) Then
                            graphx.FillPath(Brushes.Red, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 1) Then
                            graphx.FillPath(Brushes.Yellow, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 2) Then
                            graphx.FillPath(Brushes.Green, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 3) Then
                            graphx.FillPath(Brushes.Cyan, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 4) Then
                            graphx.FillPath(Brushes.Blue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 5) Then
                            graphx.FillPath(Brushes.Chocolate, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 6) Then
                            graphx.FillPath(Brushes.White, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 7) Then
                            graphx.FillPath(Brushes.MediumOrchid, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 8) Then
                            graphx.FillPath(Brushes.SteelBlue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 9) Then
                            graphx.FillPath(Brushes.Salmon, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 10) Then
                            graphx.FillPath(Brushes.DeepPink, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 11) Then
                            graphx.FillPath(Brushes.SeaGreen, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 12) Then
                            graphx.FillPath(Brushes.DarkTurquoise, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 13) Then
                            graphx.FillPath(Brushes.MediumTurquoise, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 14) Then
                            graphx.FillPath(Brushes.BlueViolet, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 15) Then
                            graphx.FillPath(Brushes.HotPink, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 16) Then
                            graphx.FillPath(Brushes.DarkKhaki, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 17) Then
                            graphx.FillPath(Brushes.CornflowerBlue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 18) Then
                            graphx.FillPath(Brushes.Gold, scaledGraphics)
                        End If
                    End If
                ElseIf arDrawings(idx).MouseOver = True Then
                    If (idx < arDrawings.Length) Then
                        If (arDrawings(idx).ColorIndex = 0) Then
                            graphx.DrawPath(New Pen(Brushes.Red, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 1) Then
                            graphx.DrawPath(New Pen(Brushes.Yellow, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 2) Then
                            graphx.DrawPath(New Pen(Brushes.Green, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 3) Then
                            graphx.DrawPath(New Pen(Brushes.Cyan, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 4) Then
                            graphx.DrawPath(New Pen(Brushes.Blue, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 5) Then
                            graphx.DrawPath(New Pen(Brushes.Chocolate, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 6) Then
                            graphx.DrawPath(New Pen(Brushes.White, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 7) Then
                            graphx.DrawPath(New Pen(Brushes.MediumOrchid, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 8) Then
                            graphx.DrawPath(New Pen(Brushes.SteelBlue, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 9) Then
                            graphx.DrawPath(New Pen(Brushes.Salmon, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 10) Then
                            graphx.DrawPath(New Pen(Brushes.DeepPink, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 11) Then
                            graphx.DrawPath(New Pen(Brushes.SeaGreen, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 12) Then
                            graphx.DrawPath(New Pen(Brushes.DarkTurquoise, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 13) Then
                            graphx.DrawPath(New Pen(Brushes.MediumTurquoise, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 14) Then
                            graphx.DrawPath(New Pen(Brushes.BlueViolet, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 15) Then
                            graphx.DrawPath(New Pen(Brushes.HotPink, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 16) Then
                            graphx.DrawPath(New Pen(Brushes.DarkKhaki, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 17) Then
                            graphx.DrawPath(New Pen(Brushes.CornflowerBlue, 3), scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 18) Then
                            graphx.DrawPath(New Pen(Brushes.Gold, 3), scaledGraphics)
                        End If

                    End If
                Else
                    If (idx < arDrawings.Length) Then
                        If (arDrawings(idx).ColorIndex = 0) Then
                            graphx.DrawPath(Pens.Red, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 1) Then
                            graphx.DrawPath(Pens.Yellow, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 2) Then
                            graphx.DrawPath(Pens.Green, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 3) Then
                            graphx.DrawPath(Pens.Cyan, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 4) Then
                            graphx.DrawPath(Pens.Blue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 5) Then
                            graphx.DrawPath(Pens.Chocolate, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 6) Then
                            graphx.DrawPath(Pens.White, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 7) Then
                            graphx.DrawPath(Pens.MediumOrchid, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 8) Then
                            graphx.DrawPath(Pens.SteelBlue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 9) Then
                            graphx.DrawPath(Pens.Salmon, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 10) Then
                            graphx.DrawPath(Pens.DeepPink, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 11) Then
                            graphx.DrawPath(Pens.SeaGreen, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 12) Then
                            graphx.DrawPath(Pens.DarkTurquoise, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 13) Then
                            graphx.DrawPath(Pens.MediumTurquoise, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 14) Then
                            graphx.DrawPath(Pens.BlueViolet, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 15) Then
                            graphx.DrawPath(Pens.HotPink, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 16) Then
                            graphx.DrawPath(Pens.DarkKhaki, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 17) Then
                            graphx.DrawPath(Pens.CornflowerBlue, scaledGraphics)
                        ElseIf (arDrawings(idx).ColorIndex = 18) Then
                            graphx.DrawPath(Pens.Gold, scaledGraphics)
                        End If
                    End If
                End If

                'Store region of drawing.
                region1 = New Region(scaledGraphics)
                ' The region is built from the transformed path, so it is in screen coordinates.
                ' The clone is what is stored, so disposing region1 does not affect it.
                arDrawings(idx).region = region1.Clone()
                region1.Dispose()
                ' The path is emptied so it can be reused for the anchor string.
                scaledGraphics.Reset()

                ' The "-" string is laid out at the part's symbol position in scaled model units.
                ' After textTransform flips it, its last point serves as the screen anchor for the
                ' rotation arrow and the nest id.
                scaledGraphics.AddString("-", System.Drawing.FontFamily.GenericSansSerif, FontStyle.Bold, mySettings.DisplayFontSize, New System.Drawing.PointF(CSng((arDrawings(idx).SymX + arDrawings(idx).PartCenterX - arDrawings(idx).VecX) * scaleFactor), CSng((-arDrawings(idx).VecY + arDrawings(idx).SymY + arDrawings(idx).PartCenterY) * scaleFactor)), System.Drawing.StringFormat.GenericDefault)
                scaledGraphics.Transform(textTransform) 'is at the last point from transform
                Dim lastPoint1 As System.Drawing.PointF = scaledGraphics.GetLastPoint

                ' The path is emptied again so the nest id text can be added at screen
                ' coordinates.
                scaledGraphics.Reset()

                ' The Single coordinates are converted to Integer on the call. With a font size of
                ' 10 and an anchor at (123.6, 40.2), the arrow gets x 114, y 40 and size 15, and
                ' the part's angle is passed negated.
                DrawRotationArrow(graphx, lastPoint1.X - mySettings.DisplayFontSize, lastPoint1.Y, CInt(mySettings.DisplayFontSize * 1.5), -arDrawings(idx).RotationAngle, arDrawings(idx).WasClicked)

                ' The nest id starts half a font size to the right of the anchor. Its path is not
                ' transformed, because the anchor is already in screen space.
                Dim nestIDPoint As New PointF(lastPoint1.X + (mySettings.DisplayFontSize * 0.5), lastPoint1.Y)
                scaledGraphics.AddString(arDrawings(idx).PartNestId, System.Drawing.FontFamily.GenericSansSerif, FontStyle.Bold, mySettings.DisplayFontSize, nestIDPoint, System.Drawing.StringFormat.GenericDefault)

                ' When the LabelsToPrint setting is "0", a clicked part's id is filled black.
                ' Every other case is filled white.
                If mySettings.LabelsToPrint = "0" And arDrawings(idx).WasClicked = True Then
                    graphx.FillPath(Brushes.Black, scaledGraphics)
                Else
                    graphx.FillPath(Brushes.White, scaledGraphics)
                End If

            End If
        Next
        ' The material outline's bottom edge sits on the flipped baseline, with its width from
        ' materialYDIM and its height from materialXDIM. With height 600, XDIM 50, YDIM 100 and
        ' scale 4, the rectangle is at (0, 320), 400 wide and 200 tall.
        graphx.DrawRectangle(highlightPen, 0, CSng(Me.ClientSize.Height - 80 - nestArr(displayNestId).materialXDIM * scaleFactor), CSng(nestArr(displayNestId).materialYDIM * scaleFactor), CSng(nestArr(displayNestId).materialXDIM * scaleFactor))
        graphx_Transform.Dispose()
        textTransform.Dispose()
        scaledGraphics.Dispose()
        highlightPen.Dispose()
    End Sub
    ''' <summary>
    ''' Builds a square of side size with its top-left corner at (x, y), and hands it to
    ''' RotateRectangle with the angle and the clicked flag.
    ''' </summary>
    Private Sub DrawRotationArrow(ByVal graphx As Graphics, ByVal x As Integer, ByVal y As Integer, ByVal size As Integer, ByVal rotationAngle As Integer, wasClicked As Boolean)
        Dim rect As New Rectangle(x, y, size, size)

        RotateRectangle(graphx, rect, rotationAngle, wasClicked)
    End Sub

#End Region

#End Region

End Class
