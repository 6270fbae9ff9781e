''' <summary>
''' A full-screen backdrop form: on its first activation it shows varForm modally, then closes once
''' that dialog returns.
''' </summary>
Public Class pPreModal
    ''' <summary>
    ''' varForm must be assigned before this form is activated.
    ''' </summary>
    Public varForm As Form
    Dim varSituacao As Integer = 0

    Private Sub f_PreModal_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Top = 0
        Me.Left = 0
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        If varSituacao = 0 Then
            ' Any value other than 0 marks the dialog as already shown, so later activations only
            ' close.
            varSituacao = 9
            varForm.ShowDialog()
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

End Class
