Imports System.Windows

Public Class MovePassword

    ''' <summary>
    ''' Setting DialogResult closes the window and makes ShowDialog return True.
    ''' </summary>
    Private Sub SimpleButton_Click(sender As Object, e As RoutedEventArgs)
        Me.DialogResult = True
    End Sub
End Class
