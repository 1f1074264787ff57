Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What each test needs around the program: its own folders for %Tmp%, %ProgramFiles%, the SQL Server
''' stand-in and the all-users profile, a registry without the setups' keys, and the program's UI thread.
''' </summary>
Public MustInherit Class Bedienung
    Implements IDisposable

    Protected ReadOnly Wurzel As String = Path.Combine(Path.GetTempPath(), "KPPAT-Test-" & Guid.NewGuid.ToString("N"))
    ''' <summary>The folder of the running program, where a setup expects its media.</summary>
    Protected Shared ReadOnly SetupOrdner As String = Path.GetDirectoryName(Application.ExecutablePath)
    Protected ReadOnly Medien As New List(Of String)
    Protected Const NativeClient11 As String = "SOFTWARE\Microsoft\Microsoft SQL Server Native Client 11.0\Currentversion"

    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "KPPAT-Test-Registry"))
    End Sub

    Protected Sub New()
        For Each variable In {"Tmp", "ProgramFiles", "SQLSERVER_STANDIN", "ALLUSERSPROFILE"}
            Environment.SetEnvironmentVariable(variable, Directory.CreateDirectory(Path.Combine(Wurzel, variable)).FullName)
        Next
        Dim software = Registry.LocalMachine.CreateSubKey("SOFTWARE")
        For Each name In software.GetSubKeyNames
            software.DeleteSubKeyTree(name)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each ordner In Medien
            If Directory.Exists(ordner) Then Directory.Delete(ordner, True)
        Next
        Directory.Delete(Wurzel, True)
    End Sub

    ''' <summary>Lays a file of the setup's media beside the program; it goes again after the test.</summary>
    Protected Function Medium(pfad As String, Optional inhalt As String = "") As String
        Dim datei = Path.Combine(SetupOrdner, pfad)
        Medien.Add(Path.Combine(SetupOrdner, pfad.Split("/"c)(0)))
        Directory.CreateDirectory(Path.GetDirectoryName(datei))
        File.WriteAllText(datei, inhalt)
        Return datei
    End Function

    ''' <summary>The front end's stand-in: an SQLite file holding _tabSystemparameter, at a path of the media.</summary>
    Protected Function Frontend(pfad As String) As String
        Dim datei = Medium(pfad)
        Using verbindung As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & datei)
            verbindung.Open()
            Using befehl As New Mono.Data.Sqlite.SqliteCommand("CREATE TABLE _tabSystemparameter (Parametername TEXT, ParameterWert TEXT); INSERT INTO _tabSystemparameter VALUES ('ExportPfad', ''), ('ImportPfad', '');", verbindung)
                befehl.ExecuteNonQuery()
            End Using
        End Using
        Return datei
    End Function

    Protected Shared Function Parameter(datei As String, name As String) As String
        Using verbindung As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & datei)
            verbindung.Open()
            Using befehl As New Mono.Data.Sqlite.SqliteCommand("SELECT ParameterWert FROM _tabSystemparameter WHERE Parametername = @name", verbindung)
                befehl.Parameters.AddWithValue("@name", name)
                Return CStr(befehl.ExecuteScalar())
            End Using
        End Using
    End Function

    Protected Shared Sub Schluessel(pfad As String, Optional name As String = Nothing, Optional wert As String = Nothing)
        Using k = Registry.LocalMachine.CreateSubKey(pfad)
            If name IsNot Nothing Then k.SetValue(name, wert)
        End Using
    End Sub

    ''' <summary>A SQL Server stand-in with its version and logins (name, password, ...).</summary>
    Protected Function Server(name As String, version As String, ParamArray logins As String()) As String
        Dim ordner = Directory.CreateDirectory(Path.Combine(Wurzel, "SQLSERVER_STANDIN", name.Replace("\"c, "/"c))).FullName
        File.WriteAllText(Path.Combine(ordner, "Version"), version)
        Directory.CreateDirectory(Path.Combine(ordner, "Logins"))
        For i = 0 To logins.Length - 1 Step 2
            File.WriteAllText(Path.Combine(ordner, "Logins", logins(i)), logins(i + 1))
        Next
        Return ordner
    End Function

    ''' <summary>Closes the log as the setup's close does, and reads it.</summary>
    Protected Shared Function Protokoll(schreiber As StreamWriter, datei As String) As String
        schreiber.Close()
        Return File.ReadAllText(datei)
    End Function

    ''' <summary>Runs the steps with a notepad.exe first on PATH that notes the file it gets; gives that file.</summary>
    Protected Function ImEditor(schritte As Action, meldungen As List(Of String)) As String
        Dim editor = Path.Combine(Directory.CreateDirectory(Path.Combine(Wurzel, "bin")).FullName, "notepad.exe")
        File.WriteAllText(editor, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & editor & ".geoeffnet""" & vbLf)
        Process.Start("chmod", "+x " & editor).WaitForExit()
        Dim pfad = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Path.GetDirectoryName(editor) & ":" & pfad)
        Try
            meldungen.AddRange(Bedienen(schritte))
        Finally
            Environment.SetEnvironmentVariable("PATH", pfad)
        End Try
        Dim ende = Date.Now.AddSeconds(10)
        Do Until File.Exists(editor & ".geoeffnet") OrElse Date.Now > ende
            Thread.Sleep(50)
        Loop
        Return File.ReadAllText(editor & ".geoeffnet").Trim()
    End Function

    ''' <summary>
    ''' Runs the steps on a thread of their own, as the program's UI thread with its own default forms.
    ''' Each MsgBox is answered (OK, and Yes or else No) and closed; the texts come back in order.
    ''' </summary>
    Protected Shared Function Bedienen(schritte As Action, Optional ja As Boolean = True) As List(Of String)
        Dim meldungen As New List(Of String)
        Dim fehler As Exception = Nothing
        Dim faden As New Thread(
            Sub()
                Using uhr As New Windows.Forms.Timer With {.Interval = 20}
                    AddHandler uhr.Tick,
                        Sub()
                            For Each fenster In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible).ToList
                                Dim art = fenster.GetType
                                meldungen.Add(CStr(art.GetProperty("UIAMessage", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fenster)))
                                Dim knoepfe = CType(art.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fenster), Button())
                                If ja OrElse knoepfe(1) Is Nothing Then knoepfe(0).PerformClick() Else knoepfe(1).PerformClick()
                            Next
                        End Sub
                    uhr.Start()
                    Try
                        schritte()
                    Catch ex As Exception
                        fehler = ex
                    End Try
                    For Each fenster In Application.OpenForms.Cast(Of Form).ToList
                        fenster.Dispose()
                    Next
                End Using
            End Sub)
        faden.SetApartmentState(ApartmentState.STA)
        faden.Start()
        Assert.True(faden.Join(TimeSpan.FromMinutes(2)), "Die Oberfläche antwortet nicht.")
        If fehler IsNot Nothing Then Throw New Exception(fehler.ToString, fehler)
        Return meldungen
    End Function

End Class
