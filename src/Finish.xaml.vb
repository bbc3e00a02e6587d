' Last wizard page: the exit button shuts the application down. If no DSN was created earlier in
' the session, a checkbox appears, and ticking it opens the askDSN dialog.
Imports System.Windows

''' <summary>
''' Interaction logic for Finish.xaml
''' </summary>
Partial Public Class Finish
    Private Sub btnExit_Click(sender As Object, e As RoutedEventArgs) Handles btnExit.Click
        Application.Current.Shutdown()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until askDSN closes, and askDSN sets sharedProps.dsnCreated on success.
    ''' </summary>
    Private Sub CbDsn_Click(sender As Object, e As RoutedEventArgs)
        If cbDsn.IsChecked Then
            Dim w As New askDSN
            w.ShowDialog()
        End If
    End Sub

    Private Sub btnExit_Loaded(sender As Object, e As RoutedEventArgs) Handles btnExit.Loaded
        If Not sharedProps.dsnCreated Then
            spCbDsn.Visibility = Visibility.Visible
        End If
    End Sub
End Class
