Imports System.IO
Imports Ionic.Zip
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Windows
Imports System.Windows.Media

Class MainWindow
    Private Shared count = 0
    Private status As Boolean = False
    Private volsrno As String = ""

    'Constructor
    Public Sub New()
        ' Yeh Initialization ki liye zaroori hai.
        InitializeComponent()

    End Sub


    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        ' Yeh code data set kar dega. Remove karne se data nahi dikkhega

        TextBox1.Text = "End User License Agreement:
This End User License Addendum (EULA) is between Your Organization and DORLALIX Centre and governs your use of SOUL software.

Subject to the terms and conditions of this EULA, DORLALIX Centre hereby grants you a limited,
non-exclusive, non-transferable, non-sublicensable license to use the Services and to install
and Use the Software supplied to you hereunder, as installed on your personal computer,
including your laptop, desktop, or on computers within your organization."

        checkInstallations()

        Try
            ' "build" is resolved against the current directory. If it is missing, the build info
            ' stays blank.
            Dim text As String = My.Computer.FileSystem.ReadAllText("build")
            tbBuildInfo.Text = text
        Catch ex As Exception

        End Try

    End Sub

    Private Sub checkInstallations()
        ' soul3 installer check karo agar install hai to chup ja

        Dim releaseVersion As String = Get45PlusFromRegistry()
        ' An empty result means the Release value is missing. Environment.Version then shows the
        ' CLR version, which is 4.0.x for every 4.x framework.
        If releaseVersion = "" Then
            If Not String.IsNullOrEmpty(Environment.Version.ToString()) Then
                tbnfver.Text = "(" & Environment.Version.ToString + ")"
            End If
        Else
            tbnfver.Text = releaseVersion
        End If

        ' A fixed path is checked. An existing install is unchecked and locked, so its line is
        ' left out of the batch.
        If Directory.Exists("C:\Program Files (x86)\DORLALIX\SOUL3 Demo") Then
            cbClient.IsChecked = False
            cbClient.IsHitTestVisible = False
            cbClient.Foreground = New SolidColorBrush(Colors.Gray)
        End If


        If Directory.Exists("C:\Program Files (x86)\Microsoft Expression\Encoder 4") Then
            cbmee.IsChecked = False
            cbmee.IsHitTestVisible = False
            cbmee.Foreground = New SolidColorBrush(Colors.Gray)
        End If

    End Sub

    Public Shared Function checkMachineType() As Boolean

        Dim objRegKey As RegistryKey

        objRegKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", False)

        If objRegKey Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Function Get45PlusFromRegistry() As String
        Const subkey As String = "SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\"
        ' The 32-bit registry view is read regardless of process bitness.
        Using ndpKey As RegistryKey = RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, RegistryView.Registry32).OpenSubKey(subkey)
            If ndpKey IsNot Nothing AndAlso ndpKey.GetValue("Release") IsNot Nothing Then
                ' As a side effect, this locks the framework checkbox so that its setup is never
                ' added to the batch.
                cbnf.IsChecked = False
                cbnf.IsHitTestVisible = False
                cbnf.Foreground = New SolidColorBrush(Colors.Gray)
                Return String.Format("{0}", CheckFor45PlusVersion(CInt(ndpKey.GetValue("Release"))))
            Else
                Return ""
            End If
        End Using
    End Function

    ' Checking the version using >= enables forward compatibility.
    Private Function CheckFor45PlusVersion(releaseKey As Integer) As String
        ' The thresholds are the lowest Release value for each version, tested from highest to
        ' lowest so the first match wins. For example, 394802 gives "4.6.2 detected".
        If releaseKey >= 528040 Then
            Return "4.8 or later detected"
        ElseIf releaseKey >= 461808 Then
            Return "4.7.2 detected"
        ElseIf releaseKey >= 461308 Then
            Return "4.7.1 detected"
        ElseIf releaseKey >= 460798 Then
            Return "4.7 detected"
        ElseIf releaseKey >= 394802 Then
            Return "4.6.2 detected"
        ElseIf releaseKey >= 394254 Then
            Return "4.6.1 detected"
        ElseIf releaseKey >= 393295 Then
            Return "4.6 detected"
        ElseIf releaseKey >= 379893 Then
            Return "4.5.2 detected"
        ElseIf releaseKey >= 378675 Then
            Return "4.5.1 detected"
        ElseIf releaseKey >= 378389 Then
            Return "4.5 detected"
        End If
        ' This code should never execute. A non-null release key should mean
        ' that 4.5 or later is installed.
        tbnfver.Foreground = New SolidColorBrush(Colors.Red)
        ' Reached only when Release is below 378389.
        Return "Not detected"
    End Function

    'INSTALL BUTTON


    Private Sub btnInstall_Click(sender As Object, e As RoutedEventArgs) Handles btnInstall.Click

        ' ye temp folder me setup extract karega
        Dim temp As String = Path.GetTempPath & "INFData"

        ' disble install krega button
        btnInstall.IsEnabled = False

        ' create blank .bat file

        Dim fn As String = temp & "\installers.bat"
        ' The StreamWriter below opens in append mode, so the file is emptied first to keep lines
        ' from an earlier click out of the batch.
        File.WriteAllText(fn, "")

        ' write and save all setups to be installed  in .bat file

        Using sw As StreamWriter = New StreamWriter(temp & "\installers.bat", True)
            sw.Write("")

            ' Netframework setup call. Note: is line that runs setup is inside a if condition banaya hai jo ki ye check kare ki cbnf checked hai ya nahi.
            ' The temp path can hold a space, so it is quoted. start takes its first quoted argument
            ' as the window title, so an empty title ("") comes before it.
            If cbnf.IsChecked Then sw.WriteLine("start """" /wait " & Chr(&H22) & temp & "\NF452\nf45setup.exe" & Chr(&H22))

            'MExpression setup call
            If cbmee.IsChecked Then sw.WriteLine("start """" /wait " & Chr(&H22) & temp & "\MEE40\mee40.exe" & Chr(&H22))


            'Demo Version Setup Call..Note: font c:\windows\fonts me copy kiye bina bhi chalega par wo counter ab kiye hue handiwork ko waha print nahi kar payega.
            ' Kyunki jarurat ke fonts nahi hai uske system me. ALso DirectoryNotFound error aata hai dependency(fonts folder) na milne ki wajah se. Hence font files ko sudo copy karne kyaa code alag se likha.
            If cbClient.IsChecked Then

                ' The path is wrapped in quote characters (Chr(&H22)) because the file name "SOUL3
                ' Demo.msi" contains a space.
                sw.WriteLine("start /wait msiexec /passive /i " & Chr(&H22) & temp & "\client\SOUL3 Demo.msi" & Chr(&H22) & " /norestart")
                Dim installedFontCollection As System.Drawing.Text.InstalledFontCollection = New System.Drawing.Text.InstalledFontCollection()
                Dim fExists As Boolean = False
                For Each f As System.Drawing.FontFamily In installedFontCollection.Families
                    If f.Name = "3 of 9 Barcode" Then fExists = True
                Next

                ' If fonts setup me nahi hai to nahi to copy kar do
                If Not fExists Then sw.WriteLine("WScript.exe " & Chr(&H22) & temp & "\client\fonts.vbs" & Chr(&H22))

            End If

            'sql db engine setup call
            If cbDBE.IsChecked = True Then sw.WriteLine("start /wait dbengine/SETUP.exe /Action=Install /INDICATEPROGRESS=true /ConfigurationFile=dbengine/ConfigurationFile.ini")

            ' "exit" ends the batch. The length check after writing depends on this exact text.
            sw.WriteLine("exit")
            sw.Close()
        End Using

        Dim startinfo As ProcessStartInfo = New ProcessStartInfo(temp & "\installers.bat")
        ' Redirecting output requires UseShellExecute = False, which is set below.
        startinfo.RedirectStandardError = True
        startinfo.RedirectStandardOutput = True
        startinfo.CreateNoWindow = True
        startinfo.WindowStyle = ProcessWindowStyle.Hidden
        startinfo.UseShellExecute = False

        'if any setup selected


        If File.ReadAllText(temp & "\installers.bat").Length = 0 Or File.ReadAllText(temp & "\installers.bat").Length = 6 Then
            ' Reaching here with the batch at length 0 or 6 means nothing was selected. "exit"
            ' plus its CRLF is 6 characters, so a database-creation-only choice still continues
            ' past this check.
            If cbDBCR.IsChecked = False Then
                MsgBox("Please select software to install.")
                btnInstall.IsEnabled = True
                Exit Sub
            End If
        Else

            'Install the selected SW
            Process.Start(startinfo).WaitForExit()
            ' This runs again so that components installed by the batch are greyed out and
            ' unchecked.
            checkInstallations()

            If (cbDBE.IsChecked = True) Then
                doPostChecks()
                cbDBE.IsChecked = False

            End If

        End If

        'create DB
        If (cbDBCR.IsChecked = True) Then

            Dim aDB As New askDB()
            aDB.ShowDialog()

            ' The flag is read through the askDB type name, not through the aDB instance.
            If askDB.dbCreated Then
                cbDBCR.IsChecked = True
            Else
                cbDBCR.IsChecked = False
            End If

        End If

        btnInstall.IsEnabled = True

        Dim ob As New Finish
        ob.Show()
        Me.Close()

    End Sub

    Sub doPostChecks()

        ' With /s the chg.reg import runs without a prompt. The service restart below waits for
        ' the import to end.
        Process.Start("regedit.exe", "/s" + " chg.reg").WaitForExit()
        Dim ServiceController1 As New ServiceController("MSSQLSERVER")

        Try
            ' Stop errors, such as the service already being stopped, are swallowed so the restart
            ' check can still run.
            ServiceController1.Stop()

        Catch ex As Exception

        End Try

        Try

            ' Status throws InvalidOperationException when MSSQLSERVER does not exist, which leads
            ' to the failure message below.
            If ServiceController1.Status.Equals(ServiceControllerStatus.Stopped) Or ServiceController1.Status.Equals(ServiceControllerStatus.StopPending) Then
                ' There is no timeout here, so this blocks until the service reports Stopped.
                ServiceController1.WaitForStatus(ServiceControllerStatus.Stopped)
                Try
                    ' A failed start shows a warning in place of the success message.
                    ServiceController1.Start()
                Catch ex As Exception
                    MessageBox.Show("SQL Server 2014 installed, but MSSQLSERVER failed to start. " & ex.Message, "SOUL3 Installer", MessageBoxButton.OK, MessageBoxImage.Warning)
                    Exit Sub
                End Try
            End If
            MessageBox.Show("SQL Server 2014 installed Successfully", "SOUL3 Installer", MessageBoxButton.OK, MessageBoxImage.Information)

        Catch ex As InvalidOperationException
            MessageBox.Show("SQL Server installation failed. MSSQLSERVER not found.", "SOUL3 Installer", MessageBoxButton.OK, MessageBoxImage.Warning)

        End Try

    End Sub

    Private Sub extractSetups()

        ' The archive ships as Data.inf and is renamed back at the end. If ZipFile.Read throws,
        ' that rename back never runs.
        My.Computer.FileSystem.RenameFile("Data.inf", "Data.zip")
        Dim FileToExtract = "Data.zip"
        Dim OutputDir As String = Path.GetTempPath & "INFData"

        Console.WriteLine("Extracting file {0} to {1}", FileToExtract, OutputDir)

        'Filename is which file to be extracted from zip. Output dir Existing file action tells if existing files to be overwritten
        Using zip As ZipFile = ZipFile.Read(FileToExtract)
            Dim e As ZipEntry
            ' here, we extract every entry, inclusive directory entries, overwriting what's on the filesystem.
            For Each e In zip
                e.Password = "<zip-password>"

                Try
                    ' A failing entry shows a message and extraction moves on to the next entry,
                    ' so several alerts can appear.
                    e.Extract(OutputDir, ExtractExistingFileAction.OverwriteSilently)
                Catch ex As Exception
                    MessageBox.Show("Setup files missing or corrupted.", "Alert", MessageBoxButton.OK, MessageBoxImage.Error)
                End Try
            Next
        End Using

        My.Computer.FileSystem.RenameFile("Data.zip", "Data.inf")
    End Sub

    ''' <summary>
    ''' The result is dd/Mm/yyyy with zero padding. For example, day 5 and month 3 give "05/03/"
    ''' followed by the year.
    ''' </summary>
    Private Function ChangeDate(DT As Date) As String
        'Reformat date

        Dim StrD, StrM, StrY, S As String
        StrD = CStr(DT.Day)
        If StrD.Length < 2 Then StrD = "0" & StrD
        StrM = CStr(DT.Month)
        If StrM.Length < 2 Then StrM = "0" & StrM
        StrY = CStr(DT.Year)
        S = StrD & "/" & StrM & "/" & StrY
        Return S

    End Function

    'EVENT TRIGGERS

    Private Sub rbClient_Click(sender As Object, e As RoutedEventArgs) Handles rbClient.Click

    End Sub

    Private Sub rbServer_Click(sender As Object, e As RoutedEventArgs) Handles rbServer.Click

    End Sub

    Private Sub cbDBE_Click(sender As Object, e As RoutedEventArgs) Handles cbDBE.Click

    End Sub

    Private Sub MainWindow_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        Try
            ' GetTempPath already ends with a separator, so the path holds a doubled backslash.
            ' Delete errors, such as locked files, are ignored.
            Dim tempDir As String = Path.GetTempPath & "\INFData"
            Directory.Delete(tempDir, True)
        Catch
        End Try

    End Sub

    Private Sub cbClient_Click(sender As Object, e As RoutedEventArgs) Handles cbClient.Click

    End Sub

    Private Sub execSql()

        Dim strBatFile As String = "c:\batosql.bat" ' get bat file from relative path or any path in this pc
        Dim strSQLScript As String = "c:\MySqlScripts.sql" ' get transact-sql from relative path or any path in this pc

        Dim sqlProcess As System.Diagnostics.Process = New System.Diagnostics.Process()
        sqlProcess.StartInfo.FileName = strBatFile
        ' The script path is passed to the batch file as its argument.
        sqlProcess.StartInfo.Arguments = strSQLScript
        sqlProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        sqlProcess.StartInfo.ErrorDialog = False
        sqlProcess.StartInfo.WorkingDirectory = Path.GetDirectoryName(strBatFile)
        sqlProcess.Start()
        sqlProcess.WaitForExit()

    End Sub

    Private Sub cbDBCR_Click(sender As Object, e As RoutedEventArgs) Handles cbDBCR.Click


    End Sub

End Class
