' Registers a SQL Server ODBC data source through the native SQLConfigDataSource call and saves a
' matching connection string in the registry settings. Once server, username and password are all
' filled, losing focus on the server or password box runs getDB. getDB caches the credentials in
' fields and fills the database list, and button1_Click later reads those cached fields. FillDSN
' reads the saved string back into the form by cutting values out between key markers with
' extractConn. A successful creation sets sharedProps.dsnCreated, which the Finish page checks.
Imports System
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Windows
Imports System.Data.Sql


Public Class askDSN
    ''' <summary>
    ''' A zero window handle with ODBC_ADD_DSN adds the data source without showing the driver's
    ''' setup dialog.
    ''' </summary>
    Private Const vbAPINull As Integer = 0
    Private Const ODBC_ADD_DSN As Short = 1

    Private Declare Function SQLConfigDataSource Lib "ODBCCP32.DLL" (ByVal hwndParent As Integer, ByVal fRequest As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszDriver As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszAttributes As String) As Integer
    Friend DriverName As String = "SQL Server"
    ''' <summary>
    ''' Fallback values, used when the matching input box is left empty.
    ''' </summary>
    Private txtUsername = "testuser"
    Private txtDBName = "SOULWPFTEST"
    Private txtServer = "172.16.16.66"
    Private txtPWD = "<password>"
    Private txtDSN = "SOULWPFTEST"
    Private servers As SqlDataSourceEnumerator
    Private tableServers As DataTable
    ''' <summary>
    ''' Filled only by getDB, so they hold the credentials from the last lookup, not necessarily
    ''' what is on screen now.
    ''' </summary>
    Private server, username, password, dbname As String
    Private cnString As String
    Private Sub button1_Click(sender As Object, e As RoutedEventArgs)
        Try


            ' An empty box keeps the current field value, so a second click reuses earlier
            ' entries.
            txtDSN = If(String.IsNullOrEmpty(txtDSNg.Text), txtDSN, txtDSNg.Text)
            txtServer = If(String.IsNullOrEmpty(txtServerg.Text), txtServer, txtServerg.Text)
            txtDBName = If(String.IsNullOrEmpty(txtDBNameg.SelectedValue), txtDBName, txtDBNameg.SelectedValue)
            Dim Driver As String = "SQL Server"


            Dim RetCode As Integer
            Dim SOURCE As String = "SERVER="

            ' Attribute pairs are separated by null characters, the layout SQLConfigDataSource
            ' expects for its attribute list.
            SOURCE = SOURCE & txtServer & vbNullChar
            SOURCE = SOURCE & "DESCRIPTION=SOUL3 DB" & vbNullChar
            SOURCE = SOURCE & "DSN=" & txtDSN & vbNullChar

            SOURCE = SOURCE & "DATABASE=" & txtDBName & vbNullChar

            RetCode = SQLConfigDataSource(vbAPINull, ODBC_ADD_DSN, Driver, SOURCE)
            ' The API returns nonzero on success and zero on failure.
            If CBool(RetCode) Then
                MsgBox("DSN Created")
                ' Keep the key order DSN, UID, PWD, DATABASE, because FillDSN reads each value up
                ' to the next key's marker. The password is saved encoded; its readers decode it.
                cnString = "DSN=" & txtDSN & ";UID=" & username & ";PWD=" & Kryptography.EncDecPassword.Encode(If(password, "")) & ";DATABASE=" & txtDBName & ";"
                ' If getDB never ran, username is Nothing and becomes empty in the string, and
                ' password falls back to empty.
                SaveSetting("SOUL", "Connection String", "ConnectionString", cnString)
                sharedProps.dsnCreated = True
                Me.Close()
            Else
                MsgBox("DSN Failed to Create")
            End If
        Catch ex As Exception
            MsgBox("DSN Failed to Load")
        End Try
    End Sub

    Private Sub button2_Click(sender As Object, e As RoutedEventArgs)
		Me.Close()
    End Sub


    ''' <summary>
    ''' Returns the text between the first start marker and the first ending marker. For
    ''' "DSN=ABC;UID=u;", "DSN=" and ";UID": the start index is 1+3=4 and the length is 8-(1+4)=3,
    ''' giving "ABC". A missing marker makes InStr return 0, and Substring then throws.
    ''' </summary>
    Public Function extractConn(source As String, start As String, ending As String)
        Return source.Substring(
                InStr(source, start, CompareMethod.Text) + (start.Length - 1),
                InStr(source, ending, CompareMethod.Binary) - (InStr(source, start, CompareMethod.Text) + (start.Length))
            )

    End Function

    Private Sub txtServerg_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtServerg.LostFocus
        If (Not String.IsNullOrEmpty(txtPasswordg.Password) And Not String.IsNullOrEmpty(txtServerg.Text) _
        And Not String.IsNullOrEmpty(txtUsernameg.Text)) Then
            getDB()
        End If
    End Sub
    Private Sub getDB()
        Try
            Dim dbList As New List(Of String)
            server = txtServerg.Text
            username = txtUsernameg.Text
            password = txtPasswordg.Password

            ' No database is named, so the query runs in the login's default database and uses SQL
            ' Server authentication.
            Dim dynamicConnectionString As String = "Data Source=" & server & " ; user id=" & username & ";password=" & password & ""
            Dim query As String
            Using connection As New SqlConnection(dynamicConnectionString)
                connection.Open()
                query = "select name from sys.databases;"

                Dim command As New SqlCommand(query, connection)
                ' Each row of sys.databases adds one name. Any error skips the binding and leaves
                ' the list as it was.
                Dim reader As SqlDataReader = command.ExecuteReader
                While reader.Read = True
                    dbList.Add(reader.Item(0).ToString)
                End While

                txtDBNameg.ItemsSource = dbList
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Case-sensitive count of ch in value; an empty string gives 0.
    ''' </summary>
    Function CountCharacter(ByVal value As String, ByVal ch As Char) As Integer
        Dim cnt As Integer = 0
        For Each c As Char In value
            If c = ch Then cnt += 1
        Next
        Return cnt
    End Function


    Private Sub txtPasswordg_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtPasswordg.LostFocus
        If (Not String.IsNullOrEmpty(txtPasswordg.Password) And Not String.IsNullOrEmpty(txtServerg.Text) _
         And Not String.IsNullOrEmpty(txtUsernameg.Text)) Then
            getDB()
        End If
    End Sub

    Private Sub FillDSN_PreviewMouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            ' Without a saved setting the default is empty, and the form is left unchanged.
            Dim src As String = GetSetting("SOUL", "Connection String", "ConnectionString", "")
            If (Not String.IsNullOrEmpty(src)) Then
                txtDSNg.Text = extractConn(src, "DSN=", ";UID")
                txtUsernameg.Text = extractConn(src, "UID=", ";PWD")
                ' Decode reverses the Encode applied in button1_Click. The database is not
                ' restored; focusing the server box lets a later focus loss run getDB to refill
                ' the list.
                txtPasswordg.Password = Kryptography.EncDecPassword.Decode(extractConn(src, "PWD=", ";DAT"))
                txtServerg.Focus()
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
