''' <summary>
''' Shared routines of the database setup: a log file in the temp folder, registry checks for SQL
''' Server Native Client 10.0 and 11.0, a search for servers where the setup's own login already
''' works, and restoring or removing the KPPAT database over ADO. Module fields carry state between
''' forms: gSQLUser, gSQLPasswort and gSQLDBNAme must be filled before any search or install, and
''' gProvider, chosen by KorrekterNativeClientInstalliert, is read later by AdminVerbindung.
''' LogDatei_Bereitstellen must run first, since most routines write to gLogW. Installation and
''' Deinstallation run their steps under On Error Resume Next, and Schritt_protokollieren turns each
''' step's Err into a log line and a count in gFehler.
''' </summary>
Module KPPFunktionen

#Region "Globale Variablen"

    ''' <summary>
    ''' Servers found by FindSQLserversmitKPP, each preceded by a line break; used only for the log.
    ''' </summary>
    Public gAlleServer As String
    ''' <summary>
    ''' Failed steps of the running Installation or Deinstallation; both reset it to 0, and any
    ''' value above 0 selects their error message.
    ''' </summary>
    Public gFehler As Integer
    ''' <summary>
    ''' OLE DB provider used by AdminVerbindung and the matching ODBC driver name, set only by
    ''' KorrekterNativeClientInstalliert when the needed client is present.
    ''' </summary>
    Public gProvider, gProviderODBC As String
    Public gLogdatei As String
    Public gLogFS As System.IO.FileStream
    Public gLogW As System.IO.StreamWriter
    Public gSQLUser As String  ' für Verbindung und Anlegen der DB
    Public gSQLDBNAme As String  ' für Verbindung und Anlegen der DB
    Public gSQLPasswort As String  ' für Verbindung und Anlegen der DB

#End Region

#Region "Globale Konstanten"

    ''' <summary>
    ''' Relative to the folder of the setup's executable, which Installation puts in front.
    ''' </summary>
    Public Const gBAKDateiname As String = "SQLDB\KPPATLeer791.bak"

#End Region

    Public Sub LogDatei_Bereitstellen()

        Dim mDatum As String

        ' The parts are joined without zero padding, so the name's length varies with the start
        ' time.
        mDatum = CStr(Date.Today.Day) & CStr(Date.Today.Month) & CStr(Date.Today.Year) & "_" & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
        gLogdatei = Environment.GetEnvironmentVariable("Tmp") & "\KPPATInstallLog_" & mDatum & ".txt"
        gLogFS = New System.IO.FileStream(gLogdatei, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        gLogW = New System.IO.StreamWriter(gLogFS)
        ' Each line is written through at once, so the log is complete up to the last step even if
        ' the writer is never closed.
        gLogW.AutoFlush = True
        gLogW.WriteLine("Installationsprotokoll KPPAT 7.91 (Netzwerkinstallation Datenbank) Installationsstart: " & Date.Now)

    End Sub

    Public Function GetOS() As String

        Dim OsBegriff As String

        ' SysWOW64 exists only on 64-bit Windows, and the path is fixed to drive C; the result is
        ' the registry segment under which 32-bit programs' keys lie there.
        If System.IO.Directory.Exists("C:\WINDOWS\SysWOW64") Then
            OsBegriff = "Wow6432Node\"
        Else
            OsBegriff = ""
        End If

        GetOS = OsBegriff

    End Function

    Public Function NativeClient10NichtInstalliert() As Boolean

        Dim RegPfadString As String

        RegPfadString = "SOFTWARE\Microsoft\Microsoft SQL Server Native Client 10.0\Currentversion"
        ' OpenSubKey returns Nothing for a missing key, and Using accepts Nothing, so the key's
        ' absence is the whole test.
        Using SQLClientVersion As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPfadString)
            If SQLClientVersion IsNot Nothing Then
                NativeClient10NichtInstalliert = False
            Else
                NativeClient10NichtInstalliert = True
            End If
        End Using

        If NativeClient10NichtInstalliert = True Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2008 ist nicht installiert")
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2008 ist installiert")
        End If

    End Function

    Public Function NativeClient11NichtInstalliert() As Boolean

        Dim RegPfadString As String

        RegPfadString = "SOFTWARE\Microsoft\Microsoft SQL Server Native Client 11.0\Currentversion"
        Using SQLClientVersion As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPfadString)
            If SQLClientVersion IsNot Nothing Then
                NativeClient11NichtInstalliert = False
            Else
                NativeClient11NichtInstalliert = True
            End If
        End Using

        If NativeClient11NichtInstalliert = True Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2012 ist nicht installiert")
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2012 ist installiert")
        End If

    End Function

    ''' <summary>
    ''' Maps the selected version to a Native Client and, as a side effect, sets gProvider and
    ''' gProviderODBC, which AdminVerbindung needs, so it must succeed before Installation. The list
    ''' needs a selected item, or SelectedItem.ToString throws. It returns False only when the
    ''' needed client is missing; an item in neither group returns True and leaves both fields
    ''' unchanged.
    ''' </summary>
    Public Function KorrekterNativeClientInstalliert(pServerVersion As ComboBox) As Boolean

        KorrekterNativeClientInstalliert = True

        gLogW.WriteLine("[" & Date.Now.ToString & "] Prüfe Verwendung von Native Client Version...")

        If pServerVersion.SelectedItem.ToString = "SQL Server 2008" Or pServerVersion.SelectedItem.ToString = "SQL Server 2008 R2" Then
            If NativeClient10NichtInstalliert() = True Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2008 soll verwendet werden und ist nicht installiert.")
                KorrekterNativeClientInstalliert = False
                Exit Function
            Else
                gProvider = "SQLNCLI10"
                gProviderODBC = "SQL Server Native Client 10.0"
                gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2008 wird verwendet. Provider für OLEDB: " & gProvider & ", für ODBC: " & gProviderODBC)
            End If
        End If

        If pServerVersion.SelectedItem.ToString = "SQL Server 2012" Or pServerVersion.SelectedItem.ToString = "SQL Server 2016" Or pServerVersion.SelectedItem.ToString = "SQL Server 2017" Then
            If NativeClient11NichtInstalliert() = True Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2012 oder höher soll verwendet werden und ist nicht installiert.")
                KorrekterNativeClientInstalliert = False
            Else
                gProvider = "SQLNCLI11"
                gProviderODBC = "SQL Server Native Client 11.0"
                gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2012 oder höher wird verwendet. Provider für OLEDB: " & gProvider & ", für ODBC: " & gProviderODBC)
            End If
        End If

    End Function

    ''' <summary>
    ''' Relies on FindSQLserversmitKPP having filled both server lists in step, so one index picks a
    ''' server and its version, and on the version list holding 2008, 2008 R2, 2012, 2016 and 2017
    ''' at indices 0 to 4, as SQLAnbindung_Load adds them. Example: "10.50.1600.1" lacks "10.0" but
    ''' contains "10.5", giving index 1; no selection or no match leaves pServerVersion unchanged.
    ''' </summary>
    Public Sub SQLVersion_vorschlagen(pLocalServerVersions As ComboBox, pMeineServer As ComboBox, pServerVersion As ComboBox)

        pLocalServerVersions.SelectedIndex = pMeineServer.SelectedIndex

        If pLocalServerVersions.SelectedItem Is Nothing Then
        ElseIf pLocalServerVersions.SelectedItem.ToString.Contains("10.0") Then
            pServerVersion.SelectedIndex = 0
        ElseIf pLocalServerVersions.SelectedItem.ToString.Contains("10.5") Then
            pServerVersion.SelectedIndex = 1
        ElseIf pLocalServerVersions.SelectedItem.ToString.Contains("11.0") Then
            pServerVersion.SelectedIndex = 2
        ElseIf pLocalServerVersions.SelectedItem.ToString.Contains("13.0") Then
            pServerVersion.SelectedIndex = 3
        ElseIf pLocalServerVersions.SelectedItem.ToString.Contains("14.0") Then
            pServerVersion.SelectedIndex = 4
        End If

    End Sub

    ''' <summary>
    ''' Returns "" when the matching client is missing or the version fits neither branch. Versions
    ''' containing 11, 13 or 14, and unknown ones, are tried first for SQLNCLI11. Example:
    ''' "11.0.7001.0" gives SQLNCLI11, while "10.50.2500.0" contains none of those and gives
    ''' SQLNCLI10.
    ''' </summary>
    Public Function Provider_Bestimmen(pVersion As String) As String

        Provider_Bestimmen = ""

        If pVersion.Contains("11") Or pVersion.Contains("13") Or pVersion.Contains("14") Or pVersion = "Version unbekannt" Then
            If NativeClient11NichtInstalliert() = False Then
                Provider_Bestimmen = "SQLNCLI11"
                gLogW.WriteLine("[" & Date.Now.ToString & "] Provider " & Provider_Bestimmen & " wird zur Verbindungsherstellung benutzt.")
            End If
        ElseIf pVersion.Contains("10") Then
            If NativeClient10NichtInstalliert() = False Then
                Provider_Bestimmen = "SQLNCLI10"
                gLogW.WriteLine("[" & Date.Now.ToString & "] Provider " & Provider_Bestimmen & " wird zur Verbindungsherstellung benutzt.")
            End If
        End If


    End Function

    ''' <summary>
    ''' A server counts as having KPPAT when the setup's own login gSQLUser with gSQLPasswort can
    ''' connect; no database is named, so this proves only that the login exists there. Any failure
    ''' of Open yields False instead of an error.
    ''' </summary>
    Public Function KPPVorhanden(pServermitPort As String, pProvider As String) As Boolean

        gLogW.WriteLine("[" & Date.Now.ToString & "] Suche SQL Server mit KPPAT...")

        Dim objconnect As New ADODB.Connection
        Dim mTestConstring As String

        On Error Resume Next

        mTestConstring = "Provider=" & pProvider & ";Password=" & gSQLPasswort & ";User ID=" & gSQLUser & ";Data Source=" & pServermitPort
        objconnect.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        objconnect.Mode = ADODB.ConnectModeEnum.adModeRead
        ' Each unreachable server can delay the search by up to these 15 seconds.
        objconnect.ConnectionTimeout = 15
        objconnect.CommandTimeout = 15
        objconnect.Open(mTestConstring)

        If Err.Number = 0 Then
            KPPVorhanden = True
        Else
            KPPVorhanden = False
        End If

        ' Clearing before Close keeps the result independent of anything Close raises on a
        ' connection that never opened.
        Err.Clear()
        objconnect.Close()
        objconnect = Nothing

        gLogW.WriteLine("[" & Date.Now.ToString & "] Suche SQL Server mit KPPAT abgeschlossen." & vbCrLf)

    End Function

    Public Sub System_pruefen()

        gLogW.WriteLine("[" & Date.Now.ToString & "] Systemprüfung...")

        Setup.Cursor = Cursors.WaitCursor
        Setup.Starttext.Text = "Systemkonfiguration wird überprüft, bitte warten...."
        Setup.Show()
        Application.DoEvents()

        ' The form stays disabled during the registry check, so no clicks are taken while DoEvents
        ' repaints it.
        Setup.Enabled = False
        ' Enabled exactly when Native Client 11.0 is missing.
        Setup.NativeClient11.Enabled = NativeClient11NichtInstalliert()

        Setup.Starttext.Text = "Hinweise zur Installation:"
        Setup.Cursor = Cursors.Default
        Setup.Enabled = True

        gLogW.WriteLine("[" & Date.Now.ToString & "] Systemprüfung abgeschlossen" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Keeps every reported server on which KPPVorhanden succeeds. The server list and version list
    ''' of UnInstall are filled together, so index i in one belongs to index i in the other. Both
    ''' lists and gAlleServer are emptied first, so repeating the search does not duplicate entries.
    ''' </summary>
    Public Sub FindSQLserversmitKPP()

        Dim mServermitInstanz As String
        ' One row per instance, with the columns ServerName, InstanceName, IsClustered and
        ' Version, read below as items 0, 1 and 3.
        Dim mDataTable As DataTable = Sql.SqlDataSourceEnumerator.Instance.GetDataSources
        Dim rowCurrent As DataRow
        Dim mVersion As String

        gAlleServer = ""
        UnInstall.MeineServer.Items.Clear()
        UnInstall.LocalServerVersions.Items.Clear()

        For Each rowCurrent In mDataTable.Rows

            ' Cleared for each row, so an error left by the previous probe does not carry over.
            Err.Clear()

            ' A named instance becomes Server\Instance, e.g. SRV and INST give SRV\INST; an empty
            ' InstanceName leaves the server name alone.
            If rowCurrent.Item(1).ToString <> "" Then
                mServermitInstanz = rowCurrent.Item(0).ToString & "\" & rowCurrent.Item(1).ToString
            Else
                mServermitInstanz = rowCurrent.Item(0).ToString
            End If

            mVersion = rowCurrent.Item(3).ToString
            ' Provider_Bestimmen maps this text to SQLNCLI11.
            If Len(mVersion) = 0 Then mVersion = "Version unbekannt"

            If KPPVorhanden(mServermitInstanz, Provider_Bestimmen(mVersion)) Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Server gefunden: " & mServermitInstanz)
                gLogW.WriteLine("[" & Date.Now.ToString & "] Version gefunden: " & mVersion)
                gAlleServer = gAlleServer & vbCrLf & mServermitInstanz
                UnInstall.MeineServer.Items.Add(mServermitInstanz)
                gLogW.WriteLine("[" & Date.Now.ToString & "] Server zu Auswahlliste hinzugefügt: " & mServermitInstanz)
                UnInstall.LocalServerVersions.Items.Add(mVersion)
                gLogW.WriteLine("[" & Date.Now.ToString & "] Version zu Auswahlliste hinzugefügt: " & mVersion)
            End If

        Next

        If gAlleServer <> "" Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Erreichbare Microsoft SQL Server gefunden:" & gAlleServer)
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Keine erreichbaren Microsoft SQL Server gefunden")
        End If

    End Sub

    ''' <summary>
    ''' Restores the empty database from the setup's folder as gSQLDBNAme, creates the login gSQLUser
    ''' with gSQLPasswort and that database as its default, and makes it a db_owner user there.
    ''' </summary>
    Public Sub Installation(ByVal pServer As String, ByVal pAdminLogin As String, ByVal pAdminPasswort As String)

        Dim objConnect As New ADODB.Connection
        Dim objBefehl As New ADODB.Command
        Dim mSicherung As String

        On Error Resume Next

        gFehler = 0
        ' RESTORE ... FROM DISK reads this path on the server's machine, so it must be reachable
        ' from there under the same name.
        mSicherung = New System.IO.FileInfo(Application.ExecutablePath).DirectoryName & "\" & gBAKDateiname
        gLogW.WriteLine("[" & Date.Now.ToString & "] Installation der Datenbank " & gSQLDBNAme & " auf Server " & pServer & "...")

        MeldungAnzeigen(SQLAnbindung.Fortschritt, SQLAnbindung.Meldung, "Verbindung zum Server herstellen...", 10)
        ' A failed Open is counted by the next line, and the test below then skips every later
        ' step.
        objConnect.Open(AdminVerbindung(pServer, pAdminLogin, pAdminPasswort, SQLAnbindung.chkIntSec.Checked))
        Schritt_protokollieren("Verbindung zum Server als Administrator")

        If gFehler = 0 Then
            objBefehl.ActiveConnection = objConnect

            MeldungAnzeigen(SQLAnbindung.Fortschritt, SQLAnbindung.Meldung, "Datenbank wiederherstellen...", 30)
            ' The ? markers are filled in order from the array given to Execute: database name,
            ' then backup path.
            objBefehl.CommandText = "RESTORE DATABASE ? FROM DISK = ?"
            objBefehl.Execute(, New Object() {gSQLDBNAme, mSicherung})
            Schritt_protokollieren("Wiederherstellen der Datenbank " & gSQLDBNAme & " aus " & mSicherung)

            ' A step runs only when the steps before it succeeded, so a failure leaves no login behind.
            If gFehler = 0 Then
                MeldungAnzeigen(SQLAnbindung.Fortschritt, SQLAnbindung.Meldung, "Login anlegen...", 60)
                ' sp_addlogin takes login, password and default database, so the new login starts
                ' in the restored database.
                objBefehl.CommandText = "EXEC sp_addlogin ?, ?, ?"
                objBefehl.Execute(, New Object() {gSQLUser, gSQLPasswort, gSQLDBNAme})
                Schritt_protokollieren("Anlegen des Logins " & gSQLUser)
            End If

            If gFehler = 0 Then
                MeldungAnzeigen(SQLAnbindung.Fortschritt, SQLAnbindung.Meldung, "Benutzer anlegen...", 80)
                ' USE and CREATE USER take no parameters for names, so the values go into
                ' variables and are spliced in with QUOTENAME; the USE holds only inside the EXEC
                ' batch. Example: database KPP and login kpp give USE [KPP]; CREATE USER [kpp] FOR
                ' LOGIN [kpp]; EXEC sp_addrolemember N'db_owner', 'kpp';
                objBefehl.CommandText = "DECLARE @db sysname = ?, @login sysname = ?; DECLARE @sql nvarchar(max) = N'USE ' + QUOTENAME(@db) + N'; CREATE USER ' + QUOTENAME(@login) + N' FOR LOGIN ' + QUOTENAME(@login) + N'; EXEC sp_addrolemember N''db_owner'', ' + QUOTENAME(@login, '''') + N';'; EXEC (@sql)"
                objBefehl.Execute(, New Object() {gSQLDBNAme, gSQLUser})
                Schritt_protokollieren("Anlegen des Benutzers " & gSQLUser & " als db_owner")
            End If

            objConnect.Close()
        End If

        ' The final message depends only on gFehler, so one logged failure is enough to show the
        ' error text.
        MeldungAnzeigen(SQLAnbindung.Fortschritt, SQLAnbindung.Meldung, "Fertig!", 100)
        If gFehler > 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Installation der Datenbank wurde mit Fehlern abgeschlossen.")
            MsgBox("Die Installation der Datenbank KPPAT 7.91 ist fehlerhaft, bitte überprüfen Sie das Installationsprotokoll, das beim Schließen des Setups angezeigt wird.")
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Installation der Datenbank wurde vollständig abgeschlossen.")
            MsgBox("Die Datenbank KPPAT 7.91 wurde installiert.")
        End If

    End Sub

    ''' <summary>
    ''' Drops the database gSQLDBNAme and then the login gSQLUser.
    ''' </summary>
    Public Sub Deinstallation(ByVal pServer As String, ByVal pAdminLogin As String, ByVal pAdminPasswort As String)

        Dim objConnect As New ADODB.Connection
        Dim objBefehl As New ADODB.Command

        On Error Resume Next

        gFehler = 0
        gLogW.WriteLine("[" & Date.Now.ToString & "] Deinstallation der Datenbank " & gSQLDBNAme & " auf Server " & pServer & "...")

        MeldungAnzeigen(UnInstall.Fortschritt, UnInstall.Meldung, "Verbindung zum Server herstellen...", 10)
        objConnect.Open(AdminVerbindung(pServer, pAdminLogin, pAdminPasswort, UnInstall.chkIntSec.Checked))
        Schritt_protokollieren("Verbindung zum Server als Administrator")

        If gFehler = 0 Then
            objBefehl.ActiveConnection = objConnect

            MeldungAnzeigen(UnInstall.Fortschritt, UnInstall.Meldung, "Datenbank löschen...", 40)
            ' DROP DATABASE takes no parameter for its name, so it is quoted with QUOTENAME and
            ' run as dynamic SQL; a]b becomes [a]]b].
            objBefehl.CommandText = "DECLARE @sql nvarchar(max) = N'DROP DATABASE ' + QUOTENAME(?); EXEC (@sql)"
            objBefehl.Execute(, New Object() {gSQLDBNAme})
            Schritt_protokollieren("Löschen der Datenbank " & gSQLDBNAme)

            ' Runs even when dropping the database failed, since that error was already cleared
            ' and no gFehler test guards this step.
            MeldungAnzeigen(UnInstall.Fortschritt, UnInstall.Meldung, "Login löschen...", 70)
            objBefehl.CommandText = "EXEC sp_droplogin ?"
            objBefehl.Execute(, New Object() {gSQLUser})
            Schritt_protokollieren("Löschen des Logins " & gSQLUser)

            objConnect.Close()
        End If

        MeldungAnzeigen(UnInstall.Fortschritt, UnInstall.Meldung, "Fertig!", 100)
        If gFehler > 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Deinstallation wurde mit Fehlern abgeschlossen.")
            MsgBox("Die Deinstallation der Datenbank KPPAT konnte nicht vollständig durchgeführt werden. Bitte überprüfen Sie das Installationsprotokoll, das beim Schließen des Setups angezeigt wird.")
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Deinstallation wurde vollständig abgeschlossen.")
            MsgBox("Die Deinstallation der Datenbank KPPAT wurde vollständig durchgeführt.")
        End If

    End Sub

    ''' <summary>
    ''' With pIntSec, the Windows account running the setup logs in through SSPI, and the login and
    ''' password given are not used.
    ''' </summary>
    Private Function AdminVerbindung(ByVal pServer As String, ByVal pAdminLogin As String, ByVal pAdminPasswort As String, ByVal pIntSec As Boolean) As String

        If pIntSec Then
            AdminVerbindung = "Provider=" & gProvider & ";Integrated Security=SSPI;Data Source=" & pServer
        Else
            AdminVerbindung = "Provider=" & gProvider & ";Password=" & pAdminPasswort & ";User ID=" & pAdminLogin & ";Data Source=" & pServer
        End If

    End Function

    ' Logs the step before it as done, or as failed with its error, which it then counts and clears.
    Private Sub Schritt_protokollieren(ByVal pSchritt As String)

        If Err.Number <> 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] " & pSchritt & " fehlgeschlagen. Fehler: " & Err.Number & " " & Err.Description)
            gFehler += 1
            Err.Clear()
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] " & pSchritt & " abgeschlossen.")
        End If

    End Sub

    ''' <summary>
    ''' DoEvents repaints the bar and label, which would stay frozen while the next ADO call blocks.
    ''' pZahl must lie within the bar's range or setting Value throws; under the callers' On Error
    ''' Resume Next, that error would then be counted by the next Schritt_protokollieren.
    ''' </summary>
    Private Sub MeldungAnzeigen(ByVal pFortschritt As ProgressBar, ByVal pMeldung As Label, ByVal pText As String, ByVal pZahl As Integer)

        pFortschritt.Value = pZahl
        pMeldung.Text = pText
        Application.DoEvents()

    End Sub

End Module
