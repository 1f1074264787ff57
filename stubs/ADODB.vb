' Stand-in for ADODB (COM), which these machines lack: only the members the setups call.
' Provider Microsoft.ACE.OLEDB.12.0 opens the Access front end as an SQLite file through
' Mono.Data.Sqlite; SQLNCLI10 and SQLNCLI11 reach the SQL Server stand-in (SqlServerStandIn.vb).
' Failures are exceptions, so On Error and Err.Number see them as ADO's errors.
Namespace ADODB

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum ConnectModeEnum
        adModeRead = 1
        adModeReadWrite = 3
    End Enum

    Public Class Connection

        ''' <summary>
        ''' These are only stored; the stub never applies the timeouts or the read-only mode, unlike
        ''' ADO.
        ''' </summary>
        Public Property CursorLocation As CursorLocationEnum
        Public Property Mode As ConnectModeEnum
        Public Property ConnectionTimeout As Integer
        Public Property CommandTimeout As Integer

        Private mAccess As Mono.Data.Sqlite.SqliteConnection
        Private mServer As SqlServerStandIn

        Public Sub Open(ConnectionString As String)
            Dim werte As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each teil In ConnectionString.Split(";"c)
                Dim gleich = teil.IndexOf("="c)
                If gleich > 0 Then werte(teil.Substring(0, gleich).Trim()) = teil.Substring(gleich + 1).Trim()
            Next
            Select Case Wert(werte, "provider").ToUpperInvariant()
                Case "MICROSOFT.ACE.OLEDB.12.0"
                    Dim datei = Wert(werte, "data source").Replace("\"c, "/"c)
                    If Not File.Exists(datei) Then Throw Fehler("Die Datei '" & Wert(werte, "data source") & "' wurde nicht gefunden.")
                    mAccess = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & datei & ";FailIfMissing=True")
                    mAccess.Open()
                Case "SQLNCLI10", "SQLNCLI11"
                    mServer = SqlServerStandIn.Anmelden(werte)
                Case Else
                    Throw Fehler("Der Provider wurde nicht gefunden. Er wurde möglicherweise nicht ordnungsgemäß installiert.")
            End Select
        End Sub

        ''' <summary>
        ''' Returns Nothing, where ADO's Connection.Execute returns a Recordset.
        ''' </summary>
        Public Function Execute(CommandText As String) As Object
            Ausfuehren(CommandText, New Object() {})
            Return Nothing
        End Function

        Friend Sub Ausfuehren(text As String, werte As Object())
            If mAccess IsNot Nothing Then
                Using befehl As New Mono.Data.Sqlite.SqliteCommand(text, mAccess)
                    For Each w In werte
                        befehl.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = w})
                    Next
                    befehl.ExecuteNonQuery()
                End Using
            ElseIf mServer IsNot Nothing Then
                mServer.Ausfuehren(text, werte)
            Else
                Throw Fehler("Der Vorgang ist für ein geschlossenes Objekt nicht zulässig.")
            End If
        End Sub

        ''' <summary>
        ''' Closing a connection that is not open does nothing here, while ADO raises an error.
        ''' </summary>
        Public Sub Close()
            If mAccess IsNot Nothing Then mAccess.Dispose()
            mAccess = Nothing
            mServer = Nothing
        End Sub

        Friend Shared Function Wert(werte As Dictionary(Of String, String), schluessel As String) As String
            Dim ergebnis As String = Nothing
            Return If(werte.TryGetValue(schluessel, ergebnis), ergebnis, "")
        End Function

        Friend Shared Function Fehler(text As String) As Exception
            Return New Runtime.InteropServices.COMException(text, &H80004005)
        End Function

    End Class

    Public Class Command

        Public Property ActiveConnection As Connection
        Public Property CommandText As String

        ' Parameters holds the values of the "?" markers in CommandText, in their order.
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByRef Parameters As Object = Nothing, Optional Options As Integer = -1) As Object
            ' RecordsAffected is never set and Options is ignored, unlike ADO's Command.Execute.
            ActiveConnection.Ausfuehren(CommandText, If(CType(Parameters, Object()), New Object() {}))
            Return Nothing
        End Function

    End Class

End Namespace
