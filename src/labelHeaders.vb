''' <summary>
''' The eight captions that clsSettings keeps and saves, frmLabelHeaders edits and the label
''' layouts print in front of label info 1 to 8.
''' </summary>
Public Class labelHeaders
    Public Property LabelHeader1 As String
    Public Property LabelHeader2 As String
    Public Property LabelHeader3 As String
    Public Property LabelHeader4 As String
    Public Property LabelHeader5 As String
    Public Property LabelHeader6 As String
    Public Property LabelHeader7 As String
    Public Property LabelHeader8 As String
End Class
