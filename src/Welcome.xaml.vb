' Decides at load time whether to unpack setup data or exit. If an extracted data folder already
' exists in the temp path, it deletes that folder and shuts down. Otherwise it shows a splash
' screen and stages a copy of Data.inf as a zip. It then extracts every entry with a password into
' that folder. Next opens MainWindow, and closing this window removes the staging folder.
Imports System
Imports System.IO
Imports System.Windows
Imports System.Windows.Threading


Public Class sharedProps
    ''' <summary>
    ''' Process-wide flag that starts False and is reached through the class rather than an
    ''' instance.
    ''' </summary>
    Public Shared Property dsnCreated As Boolean = False
End Class
Public Class Welcome
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BtnNext_Click(sender As Object, e As RoutedEventArgs) Handles btnNext.Click
        ' MainWindow is shown before this window closes, so the application always has an open
        ' window.
        Dim mw As New MainWindow
        mw.Show()
        Me.Close()
    End Sub

    Private Sub Welcome_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' An existing INFData folder makes this launch delete it and exit; Shutdown runs even when
        ' the delete fails.
        If Directory.Exists(System.IO.Path.GetTempPath & "INFData") Then
            Try
                Dim pathString = System.IO.Path.GetTempPath & "\INFData"
                System.IO.Directory.Delete(pathString, True)
            Catch

            End Try
            Application.Current.Shutdown()

        Else
            Dim splash As New SplashScreen("splash.png")
            ' Show(True) lets the splash close itself once the application finishes loading.
            splash.Show(True)
            extractSetups()
        End If
        

    End Sub
    Private Sub extractSetups()
        If Not Directory.Exists(System.IO.Path.GetTempPath & "INFDatazip") Then
            Directory.CreateDirectory(System.IO.Path.GetTempPath & "INFDatazip")
        End If
        Dim zipPath As String = System.IO.Path.GetTempPath & "INFDatazip"
        Dim setupsPath As String = "Data.inf"
        Dim destinationPath As String = zipPath & "\Data.inf"
        System.IO.File.Copy(setupsPath, destinationPath, True)
        ' Only the staged copy is renamed to .zip, so Data.inf in the working folder is left
        ' unchanged.
        My.Computer.FileSystem.RenameFile(zipPath & "\Data.inf", "Data.zip")
        Dim zipFileName As String = zipPath & "\Data.zip"
        Dim TargetDirectory As String = System.IO.Path.GetTempPath & "INFData"
        Console.WriteLine("Extracting file {0} to {1}", zipFileName, TargetDirectory)

        Using zip1 As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(zipFileName)
            Dim e As Ionic.Zip.ZipEntry

            ' Each entry gets the password before extraction; a failing entry raises an alert and
            ' the loop moves on.
            For Each e In zip1
                e.Password = "ZIP_PASSWORD_PLACEHOLDER"
                Try
                    e.Extract(TargetDirectory, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                Catch ex As Exception
                    MessageBox.Show("Setup files missing or corrupted.", "Alert", MessageBoxButton.OK, MessageBoxImage.Error)
                End Try
            Next
        End Using
        My.Computer.FileSystem.RenameFile(System.IO.Path.GetTempPath & "INFDatazip\Data.zip", "Data.inf")
    End Sub
    Private Sub Welcome_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        ' Errors are swallowed, so a missing or locked staging folder never stops the window from
        ' closing.
        Try
            Dim pathString = System.IO.Path.GetTempPath & "\INFDatazip"
            System.IO.Directory.Delete(pathString, True)
        Catch

        End Try
    End Sub
End Class
