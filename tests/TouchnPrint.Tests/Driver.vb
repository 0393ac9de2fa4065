Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's own forms as the operator does: on a UI thread, through their menus,
''' buttons and mouse events (private handlers by reflection), answering the modal windows they
''' open, and reading back what the PDF printer stand-in printed.
''' </summary>
Public Module Driver
    Public ReadOnly Root As String = FindRoot()
    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "TouchnPrintTestData")
    Private ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
    Private Const AllMembers As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Private Function FindRoot() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(folder, "stubs"))
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        Loop
        Return folder
    End Function

    ''' <summary>Runs a test body on a UI thread of its own, from the repository root, with the
    ''' saved settings reset to the defaults and the PDF printer chosen.</summary>
    Public Sub OnUi(body As Action)
        Environment.CurrentDirectory = Root
        TouchnPrint.Program.tnpDataLocation = DataFolder
        Directory.CreateDirectory(DataFolder)
        Try
            DeleteSetting("Touch-n-print")
        Catch
        End Try
        SaveSetting("Touch-n-print", "UserSettings", "printerDefault", "PDF")
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Bravinor\TNP", False)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         f.Dispose()
                                     Next
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Assert.True(thread.Join(90000), "the UI thread did not finish")
        If failure IsNot Nothing Then
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        End If
    End Sub

    Public Function Member(target As Object, name As String) As Object
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Dim p As PropertyInfo = t.GetProperty(name, AllMembers)
        If p IsNot Nothing Then Return p.GetValue(If(TypeOf target Is Type, Nothing, target))
        Do Until t.GetField(name, AllMembers) IsNot Nothing
            t = t.BaseType
        Loop
        Return t.GetField(name, AllMembers).GetValue(If(TypeOf target Is Type, Nothing, target))
    End Function

    Public Sub SetMember(target As Object, name As String, value As Object)
        target.GetType().GetField(name, AllMembers).SetValue(target, value)
    End Sub

    Public Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethods(AllMembers).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs action and answers the modal windows it opens, in order: a DialogResult is given to
    ''' the window, an Action(Of Form) does what the operator does in it. Returns what each window
    ''' said (a message box's text, else its title); a window with no answer left is cancelled.
    ''' </summary>
    Public Function Answering(action As Action, ParamArray answers() As Object) As List(Of String)
        Dim said As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim pending As New Queue(Of Object)(answers)
        Dim timer As New Windows.Forms.Timer With {.Interval = 150}
        AddHandler timer.Tick, Sub()
                                   Dim modal As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f))
                                   If modal Is Nothing Then Return
                                   handled.Add(modal)
                                   Dim text As FieldInfo = modal.GetType().GetField("msgbox_text", AllMembers)
                                   said.Add(If(text Is Nothing, modal.Text, CStr(text.GetValue(modal))))
                                   Dim answer As Object = If(pending.Count > 0, pending.Dequeue(), DialogResult.Cancel)
                                   If TypeOf answer Is DialogResult Then
                                       modal.DialogResult = DirectCast(answer, DialogResult)
                                   Else
                                       DirectCast(answer, Action(Of Form))(modal)
                                   End If
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>Types a file name into a file dialog and presses its Open button.</summary>
    Public Function ChooseFile(dialog As FileDialog, fileName As String) As Action(Of Form)
        Return Sub(f)
                   DirectCast(Member(dialog, "fileNameComboBox"), ComboBox).Text = Path.GetFullPath(fileName)
                   DirectCast(Member(dialog, "openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>File > Open on the main window, choosing jobFile in the file dialog.</summary>
    Public Function OpenFile(form As Form, jobFile As String, ParamArray moreAnswers() As Object) As List(Of String)
        Dim answers As New List(Of Object) From {ChooseFile(DirectCast(Member(form, "openFileDialog1"), FileDialog), jobFile)}
        answers.AddRange(moreAnswers)
        Dim said = Answering(Sub() ClickMenu(form, "mnuFile_Open"), answers.ToArray())
        form.Refresh()
        Return said
    End Function

    Public Function Values(ilblFile As String) As List(Of String)
        Return File.ReadAllLines(Path.Combine(Root, ilblFile)).ToList()
    End Function

    ''' <summary>The main window as Sub Main joins it: ShowMe with the job's values, then shown.</summary>
    Public Function ShowJob(vals As List(Of String)) As TouchnPrint.x_frmMain
        Dim form As New TouchnPrint.x_frmMain
        form.ShowMe(vals)
        form.Show()
        form.Refresh()
        Return form
    End Function

    Public Function Drawings(form As Form) As TouchnPrint.clsDrawing()
        Return DirectCast(Member(form, "arDrawings"), TouchnPrint.clsDrawing())
    End Function

    ''' <summary>A point of the window inside the part as it was last painted.</summary>
    Public Function PointIn(form As Form, index As Integer) As Point
        Dim region As Region = Drawings(form)(index).region
        Dim bounds As RectangleF
        Using g As Graphics = form.CreateGraphics()
            bounds = region.GetBounds(g)
        End Using
        Dim center As New PointF(bounds.X + bounds.Width / 2, bounds.Y + bounds.Height / 2)
        Dim inside = From x In Enumerable.Range(CInt(bounds.Left), CInt(bounds.Width))
                     From y In Enumerable.Range(CInt(bounds.Top), CInt(bounds.Height))
                     Where region.IsVisible(x, y)
                     Order By (x - center.X) ^ 2 + (y - center.Y) ^ 2
                     Select New Point(x, y)
        Return inside.First()
    End Function

    Public Sub Mouse(form As Form, eventName As String, where As Point, Optional button As MouseButtons = MouseButtons.Left)
        Invoke(form, "On" & eventName, New MouseEventArgs(button, 1, where.X, where.Y, 0))
    End Sub

    Public Sub ClickPart(form As Form, index As Integer, Optional button As MouseButtons = MouseButtons.Left)
        Mouse(form, "MouseMove", PointIn(form, index))
        Mouse(form, "MouseClick", PointIn(form, index), button)
    End Sub

    ''' <summary>Clicks a menu item or a button of the form.</summary>
    Public Sub ClickMenu(form As Form, item As String)
        Member(form, item).PerformClick()
    End Sub

    ''' <summary>Runs action and returns the PDFs that the printer stand-in made of it, oldest first.</summary>
    Public Function Printed(action As Action) As List(Of String)
        Directory.CreateDirectory(PdfFolder)
        Dim before As New HashSet(Of String)(Directory.GetFiles(PdfFolder))
        action()
        Dim waited As Integer = 0
        Do While Run("lpstat", "-o").Trim() <> "" AndAlso waited < 600
            Thread.Sleep(100)
            waited += 1
        Loop
        Return Directory.GetFiles(PdfFolder).Where(Function(f) Not before.Contains(f)).OrderBy(Function(f) File.GetLastWriteTime(f)).ThenBy(Function(f) f).ToList()
    End Function

    Public Function PdfText(pdf As String) As String
        Return Run("pdftotext", "-layout """ & pdf & """ -")
    End Function

    ''' <summary>The part name on a printed label's first line.</summary>
    Public Function LabelPart(pdf As String) As String
        Return PdfText(pdf).Split(ControlChars.Lf)(0).Replace("PART:", "").Trim()
    End Function

    Public Function PdfPages(pdf As String) As Integer
        Return CInt(Run("pdfinfo", """" & pdf & """").Split(ControlChars.Lf).First(Function(l) l.StartsWith("Pages:")).Substring(6))
    End Function

    Public Function PdfImages(pdf As String) As Integer
        Return Run("pdfimages", "-list """ & pdf & """").Split(ControlChars.Lf).Count(Function(l) l.Contains(" image "))
    End Function

    Private Function Run(command As String, arguments As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function
End Module
