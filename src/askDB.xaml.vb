' Window that creates a SQL Server database from a script file. The constructor fills the username
' and password from a stored connection string and the server from the machine name. The create
' button copies dbs.sql into a temp folder and swaps the placeholder for the bracketed name. It
' then checks the master database list and runs the script batch by batch only if the name is
' unused, and afterwards puts the placeholder back. PreviewMouseDown changes the button caption
' before Click runs, and Click restores it.
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports System.Text.RegularExpressions
Imports SOUL3_Installer.My.Resources
Public Class askDB
    ''' <summary>
    ''' Shared, so once set True it stays True for every askDB window in the process; nothing here
    ''' resets it.
    ''' </summary>
    Public Shared dbCreated As Boolean = False

    Sub New()


        ' This call is required by the designer.
        InitializeComponent()


        ' Any failure in reading or parsing the setting is swallowed. Because the server
        ' assignment is inside the same Try, such a failure also leaves the server box unset.
        Try
            Dim SoulConnStr As String = GetSetting("SOUL", "Connection String", "ConnectionString", "")
            If Not String.IsNullOrEmpty(SoulConnStr) Then
                txtUsernameg.Text = extractConn(SoulConnStr, "UID=", ";PWD")
                txtPasswordg.Password = Kryptography.EncDecPassword.Decode(extractConn(SoulConnStr, "PWD=", ";DAT"))

            End If
            txtServerg.Text = Environment.MachineName
        Catch ex As Exception

        End Try

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' InStr is 1-based. For "UID=sa;PWD=..." the start is 1+4-1 = 4 (zero-based index of "s") and
    ''' the length is 7-(1+4) = 2, giving "sa". If ending is missing, the negative length makes
    ''' Substring throw.
    ''' </summary>
    Public Function extractConn(source As String, start As String, ending As String)
        Return source.Substring(InStr(source, start, CompareMethod.Text) + start.Length - 1, InStr(source, ending, CompareMethod.Binary) - (InStr(source, start, CompareMethod.Text) + start.Length))
    End Function

    Private Sub button1_Click(sender As Object, e As RoutedEventArgs)
        If Not String.IsNullOrEmpty(txtPasswordg.Password) And Not String.IsNullOrEmpty(txtServerg.Text) And Not String.IsNullOrEmpty(txtUsernameg.Text) And Not String.IsNullOrEmpty(txtDBNameg.Text) Then
            Dim SOUL30 As String
            SOUL30 = txtDBNameg.Text
            ' Doubling "]" keeps the name a valid delimited identifier, so "a]b" becomes "[a]]b]".
            Dim squareBSOUL30 As String = "[" + SOUL30.Replace("]", "]]") + "]"
            Dim tempPath As String = Path.GetTempPath() + "CallaNia"
            Dim SourceFile As String = "dbs.sql"
            Dim destFile As String = tempPath + "\dbs.sql"
            Directory.CreateDirectory(tempPath)
            ' SourceFile is relative, so it resolves against the current working directory. The
            ' temp copy is overwritten on every click.
            File.Copy(SourceFile, destFile, True)
            Dim text As String = My.Computer.FileSystem.ReadAllText(tempPath + "\dbs.sql").Replace("[SOUL30]", squareBSOUL30)
            My.Computer.FileSystem.WriteAllText(tempPath + "\dbs.sql", text, False)

            Dim connectionString As String
            ' No database is named, so the connection opens in the login's default database, hence
            ' the fully qualified master.sys.sysdatabases.
            connectionString = "Server=" & txtServerg.Text & ";" & "User Id=" & txtUsernameg.Text & ";" & "Password=" & txtPasswordg.Password & ";"
            Dim count As Integer = 0
            Try

                Using con As New SqlConnection(connectionString)
                    con.Open()
                    Dim dbCheck As String = "SELECT * FROM master.sys.sysdatabases 
                  WHERE name=@name;"
                    Dim command As SqlCommand = New SqlCommand(dbCheck, con)
                    ' The lookup uses the raw, unbracketed name.
                    command.Parameters.AddWithValue("@name", SOUL30)
                    Dim dr As SqlDataReader = command.ExecuteReader()
                    If dr.HasRows Then
                        While dr.Read()
                            count += 1
                        End While
                    End If
                End Using
                ' Zero counted rows means no database with this name exists, so only then is the
                ' script run.
                If count = 0 Then
                    If runSqlScriptFile(tempPath + "\dbs.sql", "Server=" & txtServerg.Text & ";" & "User Id=" & txtUsernameg.Text & ";" & "Password=" & txtPasswordg.Password & ";") Then
                        MessageBox.Show("Database created")
                        dbCreated = True
                    End If

                Else
                    MessageBox.Show("Database with same name exist")

                End If
            Catch ex As Exception
                MessageBox.Show("Error: " & ex.Message)
            End Try
            Try

                ' Turns the bracketed name back into the placeholder in the temp copy, whether or
                ' not creation succeeded.
                Dim textrd As String = My.Computer.FileSystem.ReadAllText(tempPath + "\dbs.sql").Replace(squareBSOUL30, "[SOUL30]")
                My.Computer.FileSystem.WriteAllText(tempPath + "\dbs.sql", textrd, False)
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        Else
            MessageBox.Show("Missing fields")
        End If
        ' Restores the caption that PreviewMouseDown changed, on every path through this handler.
        btnreg.Content = "Create"
    End Sub
    ''' <summary>
    ''' GO is a separator for client tools, not T-SQL, so the file is split on lines holding only GO
    ''' (Multiline makes ^ and $ match per line). The batches then run in order on one connection.
    ''' The first SqlException stops the run and returns False, and because no transaction is used,
    ''' earlier batches stay applied.
    ''' </summary>
    Private Function runSqlScriptFile(pathStoreProceduresFile As String, connectionString As String) As Boolean
        Try
            Dim fileContent As String = File.ReadAllText(pathStoreProceduresFile)

            ' split lines GO
            Dim lines As IEnumerable(Of String) = Regex.Split(fileContent, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Using connection As New SqlConnection(connectionString)
                connection.Open()
                For Each line As String In lines
                    If line.Trim() <> "" Then
                        Using command As New SqlCommand(line, connection)
                            Try
                                command.ExecuteNonQuery()
                            Catch ex As SqlException

                                ' A batch longer than 100 characters is cut to its first 100,
                                ' followed by " ...", a newline and "...".
                                Dim lineInfo As String = If(line.Length > 100, line.Substring(0, 100) & " ..." & vbLf & "...", line)

                                ' SqlException.LineNumber counts from the start of the failing
                                ' batch, not from the start of the file.
                                MessageBox.Show(String.Format("Please check the SqlServer script." + vbLf + "File: {0} " + vbLf + "Line: {1} " + vbLf + "Error: {2} " + vbLf + "SQL Command: " + vbLf + "{3}", pathStoreProceduresFile, ex.LineNumber, ex.Message, lineInfo), "Warning", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                                Return False
                            End Try
                        End Using
                    End If
                Next
                connection.Close()

            End Using
            Return True
        Catch ex As Exception
            ' Failures outside batch execution, such as reading the file or opening the
            ' connection, also end with False.
            MessageBox.Show(ex.Message, "Warning", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return False
        End Try
    End Function

    Private Sub button2_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' PreviewMouseDown tunnels before the Click event, so this caption is set before button1_Click
    ''' starts.
    ''' </summary>
    Private Sub btnreg_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles btnreg.PreviewMouseDown
        btnreg.Content = "Please wait"
    End Sub
End Class
