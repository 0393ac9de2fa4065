''' <summary>
''' The program's start and its data folder.
''' </summary>
Public Module Program

    ''' <summary>
    ''' The program's data folder: label configurations live in Labels\&lt;config&gt;\ below it,
    ''' and a .tnp archive is unzipped into it.
    ''' </summary>
    Public tnpDataLocation As String = ""

    ''' <summary>
    ''' Job values on the command line are those of an ILBL list, in the order ShowMe takes them.
    ''' Without them the window opens empty and waits for File > Open.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        tnpDataLocation = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TouchnPrint")
        IO.Directory.CreateDirectory(tnpDataLocation)

        Dim mainForm As New x_frmMain
        If args.Length > 7 Then
            mainForm.ShowMe(New List(Of String)(args))
        ElseIf args.Length = 7 Then
            mainForm.ShowMe(args(0), args(1), args(2), args(3), Convert.ToInt16(args(4)), Convert.ToBoolean(args(5)), Convert.ToBoolean(args(6)))
        End If
        Application.Run(mainForm)
    End Sub

End Module
