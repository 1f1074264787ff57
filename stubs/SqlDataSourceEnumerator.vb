' Stand-in for the SQL Server Browser behind System.Data.Sql.SqlDataSourceEnumerator, which Mono does
' not implement (NotImplementedException). This namespace Sql in the global namespace shadows
' System.Data.Sql without a change of the call and lists the SQL Server stand-in's servers: each
' folder under %SQLSERVER_STANDIN% holding a file Version, and each such instance folder inside it.
Namespace Sql

    Public Class SqlDataSourceEnumerator

        Public Shared ReadOnly Property Instance As New SqlDataSourceEnumerator

        Public Function GetDataSources() As DataTable
            Dim tabelle As New DataTable("SqlDataSources")
            For Each spalte In {"ServerName", "InstanceName", "IsClustered", "Version"}
                tabelle.Columns.Add(spalte)
            Next
            Dim wurzel = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN")
            If wurzel Is Nothing OrElse Not Directory.Exists(wurzel) Then Return tabelle
            For Each server In Directory.GetDirectories(wurzel)
                For Each ordner In {server}.Concat(Directory.GetDirectories(server))
                    Dim version = Path.Combine(ordner, "Version")
                    If File.Exists(version) Then
                        tabelle.Rows.Add(Path.GetFileName(server), If(ordner = server, "", Path.GetFileName(ordner)), "No", File.ReadAllText(version).Trim())
                    End If
                Next
            Next
            Return tabelle
        End Function

    End Class

End Namespace
