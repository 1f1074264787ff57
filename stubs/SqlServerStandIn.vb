' Stand-in for a SQL Server reached through SQLNCLI10 or SQLNCLI11, which these machines lack.
' Its state lies in the folder that the environment variable SQLSERVER_STANDIN names:
'   <Server>\Version                       the server's version, such as 11.0.7001.0
'   <Server>\Logins\<Login>                a login; the file holds its password
'   <Server>\Databases\<Datenbank>\Users\<Login>   that login is a user of the database
' A named instance SRV\INST is the folder INST inside SRV, laid out the same way.
' Integrated Security=SSPI stands for the Windows administrator.
Friend Class SqlServerStandIn

    Private ReadOnly mOrdner As String

    Private Sub New(ordner As String)
        mOrdner = ordner
    End Sub

    Friend Shared Function Anmelden(werte As Dictionary(Of String, String)) As SqlServerStandIn
        ' Everything after a comma is dropped, so a port is ignored, unlike SQL Server, where it
        ' selects the TCP port.
        Dim quelle = ADODB.Connection.Wert(werte, "data source").Split(","c)(0)
        Dim ordner = Path.Combine(If(Environment.GetEnvironmentVariable("SQLSERVER_STANDIN"), ""), quelle.Replace("\"c, "/"c))
        If quelle = "" OrElse Not Directory.Exists(ordner) Then
            Throw ADODB.Connection.Fehler("SQL Server Network Interfaces: Fehler beim Bestimmen des angegebenen Servers/der angegebenen Instanz [xFFFFFFFF].")
        End If
        Dim server As New SqlServerStandIn(ordner)
        Dim login = ""
        If Not ADODB.Connection.Wert(werte, "integrated security").Equals("SSPI", StringComparison.OrdinalIgnoreCase) Then
            login = ADODB.Connection.Wert(werte, "user id")
            Dim datei = server.LoginDatei(login)
            If login = "" OrElse Not File.Exists(datei) OrElse File.ReadAllText(datei) <> ADODB.Connection.Wert(werte, "password") Then
                Throw ADODB.Connection.Fehler("Fehler bei der Anmeldung für den Benutzer '" & login & "'.")
            End If
        End If
        Dim datenbank = ADODB.Connection.Wert(werte, "initial catalog")
        If datenbank <> "" AndAlso Not (Directory.Exists(server.DatenbankOrdner(datenbank)) AndAlso (login = "" OrElse File.Exists(server.BenutzerDatei(datenbank, login)))) Then
            Throw ADODB.Connection.Fehler("Die von der Anmeldung angeforderte Datenbank """ & datenbank & """ kann nicht geöffnet werden. Fehler bei der Anmeldung.")
        End If
        Return server
    End Function

    ' The statements that the database setup sends, each taking its values from the parameters.
    Friend Sub Ausfuehren(text As String, werte As Object())
        If text.StartsWith("RESTORE DATABASE", StringComparison.OrdinalIgnoreCase) Then
            Dim sicherung = CStr(werte(1)).Replace("\"c, "/"c)
            If Not File.Exists(sicherung) Then
                Throw ADODB.Connection.Fehler("Das Sicherungsmedium '" & CStr(werte(1)) & "' kann nicht geöffnet werden. Betriebssystemfehler 2.")
            End If
            If Directory.Exists(DatenbankOrdner(werte(0))) Then
                Throw ADODB.Connection.Fehler("Der Sicherungssatz enthält eine Sicherung einer anderen Datenbank als der vorhandenen Datenbank '" & CStr(werte(0)) & "'.")
            End If
            Directory.CreateDirectory(Path.Combine(DatenbankOrdner(werte(0)), "Users"))
            File.Copy(sicherung, Path.Combine(DatenbankOrdner(werte(0)), "Daten.bak"))
        ElseIf text.Contains("sp_addlogin") Then
            If File.Exists(LoginDatei(werte(0))) Then
                Throw ADODB.Connection.Fehler("Der Serverprinzipal '" & CStr(werte(0)) & "' ist bereits vorhanden.")
            End If
            Directory.CreateDirectory(Path.Combine(mOrdner, "Logins"))
            File.WriteAllText(LoginDatei(werte(0)), CStr(werte(1)))
        ElseIf text.Contains("CREATE USER") Then
            If Not Directory.Exists(DatenbankOrdner(werte(0))) Then
                Throw ADODB.Connection.Fehler("Die Datenbank '" & CStr(werte(0)) & "' ist nicht vorhanden.")
            End If
            If Not File.Exists(LoginDatei(werte(1))) OrElse File.Exists(BenutzerDatei(werte(0), werte(1))) Then
                Throw ADODB.Connection.Fehler("Der Benutzer '" & CStr(werte(1)) & "' kann nicht angelegt werden.")
            End If
            File.WriteAllText(BenutzerDatei(werte(0), werte(1)), "db_owner")
        ElseIf text.Contains("DROP DATABASE") Then
            If Not Directory.Exists(DatenbankOrdner(werte(0))) Then
                Throw ADODB.Connection.Fehler("Die Datenbank '" & CStr(werte(0)) & "' kann nicht gelöscht werden, da sie nicht vorhanden ist.")
            End If
            Directory.Delete(DatenbankOrdner(werte(0)), True)
        ElseIf text.Contains("sp_droplogin") Then
            If Not File.Exists(LoginDatei(werte(0))) Then
                Throw ADODB.Connection.Fehler("'" & CStr(werte(0)) & "' ist kein gültiger Anmeldename.")
            End If
            File.Delete(LoginDatei(werte(0)))
        Else
            Throw ADODB.Connection.Fehler("Die Anweisung wird vom SQL Server-Ersatz nicht ausgeführt: " & text)
        End If
    End Sub

    Private Function LoginDatei(login As String) As String
        Return Path.Combine(mOrdner, "Logins", login)
    End Function

    Private Function DatenbankOrdner(datenbank As String) As String
        Return Path.Combine(mOrdner, "Databases", datenbank)
    End Function

    Private Function BenutzerDatei(datenbank As String, login As String) As String
        Return Path.Combine(DatenbankOrdner(datenbank), "Users", login)
    End Function

End Class
