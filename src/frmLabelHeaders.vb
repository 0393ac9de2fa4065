''' <summary>
''' Lets the user edit eight label header texts in a modal dialog. The ShowDialog overload keeps the
''' passed headers object, copies its eight values into the text boxes and shows the form. Save
''' writes the boxes back into that object and returns OK, while Close returns Cancel and leaves it
''' unchanged. GetLabelHeaders returns the kept object afterwards.
''' </summary>
Public Class frmLabelHeaders

    Private save As Boolean = False
    Private labelHeaders As New labelHeaders

    Public Overloads Function ShowDialog(ByRef headers As labelHeaders)
        labelHeaders = headers
        TextBoxLabel1.Text = labelHeaders.LabelHeader1
        TextBoxLabel2.Text = labelHeaders.LabelHeader2
        TextBoxLabel3.Text = labelHeaders.LabelHeader3
        TextBoxLabel4.Text = labelHeaders.LabelHeader4
        TextBoxLabel5.Text = labelHeaders.LabelHeader5
        TextBoxLabel6.Text = labelHeaders.LabelHeader6
        TextBoxLabel7.Text = labelHeaders.LabelHeader7
        TextBoxLabel8.Text = labelHeaders.LabelHeader8
        Return ShowDialog()
    End Function

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        labelHeaders.LabelHeader1 = TextBoxLabel1.Text
        labelHeaders.LabelHeader2 = TextBoxLabel2.Text
        labelHeaders.LabelHeader3 = TextBoxLabel3.Text
        labelHeaders.LabelHeader4 = TextBoxLabel4.Text
        labelHeaders.LabelHeader5 = TextBoxLabel5.Text
        labelHeaders.LabelHeader6 = TextBoxLabel6.Text
        labelHeaders.LabelHeader7 = TextBoxLabel7.Text
        labelHeaders.LabelHeader8 = TextBoxLabel8.Text
        ' Setting DialogResult on a modal form is enough to end the dialog, so the caller's
        ' ShowDialog returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' If ShowDialog(headers) has not run yet, this returns the default instance created by the
    ''' field initializer.
    ''' </summary>
    Public Function GetLabelHeaders()
        Return labelHeaders
    End Function
End Class
