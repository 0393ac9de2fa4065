''' <summary>
''' The part details that a right click on the main window shows: the name, file and quantity of
''' the part last under the pointer. A click on the window or Esc closes it.
''' </summary>
Public Class frmToolTip

    Public Sub ShowMe(ByVal part As String, ByVal fileName As String, ByVal qtyText As String)
        lblPart.Text = part
        lblFileName.Text = fileName
        lblQty.Text = qtyText
    End Sub

    Private Sub frmToolTip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click, lblPart.Click, lblFileName.Click, lblQty.Click
        Close()
    End Sub

    Private Sub frmToolTip_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub

End Class
