' Main-form helpers that compare version numbers held as arrays of digit strings, widen the nests
' combo box's dropdown to fit its longest item, and store the window size through mySettings when
' the form closes. Small value types hold a circle centre, image dimensions, label prefix text,
' and a nest's material size, enclosing rectangle and id, with a nest able to copy itself field by
' field.
Partial Public Class x_frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when version1 is strictly greater, comparing parts from index onward. Each
    ''' part must convert to an integer, and version2 must have a part at every index reached.
    ''' Example: {"1","2","3"} vs {"1","2","0"} gives 1=1, then 2=2, then 3&gt;0, so True.
    ''' </summary>
    Public Function CompareVersion(ByVal version1() As String, ByVal version2() As String, ByVal index As Integer) As Boolean
        If Convert.ToInt32(version1(index)) > Convert.ToInt32(version2(index)) Then
            Return True
        ElseIf Convert.ToInt32(version1(index)) = Convert.ToInt32(version2(index)) Then
            ' Recursion stops at version1's last part, so fully equal versions return False.
            Return (index < version1.Length - 1) AndAlso CompareVersion(version1, version2, index + 1)
        End If
        Return False
    End Function

    Public Structure CenterOfCircle
        Dim x As Double
        Dim y As Double
    End Structure
    Private Sub cboNests_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNests.DropDown
        'Resize the width of the dropdown to fit the content.
        Dim senderComboBox As ComboBox = DirectCast(sender, ComboBox)
        ' Save the old drop down width in a variable.
        Dim width As Integer = senderComboBox.DropDownWidth

        ' Use a Graphics object to measure the strings.
        Dim g As System.Drawing.Graphics = senderComboBox.CreateGraphics
        Dim font As System.Drawing.Font = senderComboBox.Font

        Dim newWidth As Integer

        ' The width only ever grows, so the dropdown never shrinks below its earlier
        ' DropDownWidth.
        For Each s As String In senderComboBox.Items
            newWidth = CInt(g.MeasureString(s, font).Width)
            If width < newWidth Then width = newWidth
        Next
        g.Dispose()

        ' Set the DropDownWidth.
        senderComboBox.DropDownWidth = width

    End Sub
#Region "Form Control Events"

    Private Sub x_frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'save the settings that cannot be autosaved
        mySettings.WindowWidth = Me.Width
        mySettings.WindowHeight = Me.Height
        'write our settings
        mySettings.SaveSettings()
    End Sub

    Private Structure ImageDimensions
        Public Width As Integer
        Public Height As Integer
    End Structure

#End Region

#Region "Nest"

    Public Class Nest
        Public materialXDIM As Double
        Public materialYDIM As Double
        Public enclRectStartX As Double
        Public enclRectStartY As Double
        Public enclRectEndX As Double
        Public enclRectEndY As Double
        Public nestId As Double

        ''' <summary>
        ''' Every field is a Double, so the memberwise copy shares nothing with the original.
        ''' </summary>
        Function CreateShallowCopy() As Nest
            Return DirectCast(Me.MemberwiseClone, Nest)
        End Function
    End Class
#End Region

    Private Structure LabelPrefix
        Public Part As String
        Public Desc As String
        Public Qty As String
        Public NestId As String
        Public MaterialNum As String
        Public Label1 As String
        Public Label2 As String
        Public Label3 As String
        Public Label4 As String
    End Structure

End Class
