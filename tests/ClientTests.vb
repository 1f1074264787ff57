Imports Microsoft.Win32
Imports Client = SetupKPPAT_Netz_Client.My.MyProject
Imports Funktionen = SetupKPPAT_Netz_Client.KPPFunktionen

''' <summary>
''' Each test drives the client setup through its default form instances on a new UI thread via
''' Bedienen. Log state lives in the shared fields of KPPFunktionen, so tests run one at a time, and
''' each reads gLogdatei only after its own run.
''' </summary>
Public Class ClientTests
    Inherits Bedienung

    <Fact>
    Public Sub Start_prueft_System_und_zeigt_Version()
        ' Only Office 16.0 is registered. The start is expected to take that key's Path value and
        ' append MSACCESS.EXE, as the log check below shows.
        Schluessel("SOFTWARE\Microsoft\Office\16.0\Access\InstallRoot", "Path", "C:\Office\")
        Bedienen(Sub()
                     Client.Forms.Setup.Show()
                     Assert.Equal("&KPP Auswahltool Version 7.91", Client.Forms.Setup.KPPAT_Installation.Text)
                     ' With Access found, the runtime button is disabled. With no Native Client 11
                     ' key, the native-client button stays enabled. With nothing installed,
                     ' uninstalling is disabled.
                     Assert.False(Client.Forms.Setup.AccessRuntime.Enabled)
                     Assert.True(Client.Forms.Setup.NativeClient11.Enabled)
                     Assert.False(Client.Forms.Setup.Deinstallieren.Enabled)
                 End Sub)
        ' Protokoll closes the program's log writer before reading, so all buffered lines reach
        ' the file; nothing may write to gLogW after this.
        Dim log = Protokoll(Funktionen.gLogW, Funktionen.gLogdatei)
        ' The log lies under the Tmp folder that Bedienung's constructor set for this test's own
        ' root.
        Assert.StartsWith(Path.Combine(Wurzel, "Tmp"), Funktionen.gLogdatei)
        Assert.Contains("MS Access Version 16.0 gefunden Installationspfad: C:\Office\MSACCESS.EXE", log)
        Assert.Contains("Systemprüfung abgeschlossen", log)
    End Sub

    ''' <summary>Media, a stand-in server with the database, the install through KPPAT's Weiter, and the close.</summary>
    Private Function Installieren(export As String, iniOrdner As String, Optional frontendLesbar As Boolean = True) As List(Of String)
        ' Office 14.0 and Native Client 11 are registered so the start finds Access and a
        ' provider. The shortcut's target later comes from this C:\Office\ path.
        Schluessel("SOFTWARE\Microsoft\Office\14.0\Access\InstallRoot", "Path", "C:\Office\")
        Schluessel(NativeClient11)
        ' Server turns the backslash of SRV\INST into a slash, so the instance becomes the nested
        ' folder SRV/INST. That folder holds a Version file and Logins/kppuser with the password
        ' as its content.
        Dim serverOrdner = Server("SRV\INST", "11.0.7001.0", "kppuser", "Geheim1")
        ' A file named after the login in Databases/KPPAT/Users makes kppuser a user of that
        ' database. Without it the connection check fails, as the login fremd shows in
        ' Verbindungspruefung_braucht_Server_Passwort_und_Datenbankbenutzer.
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(serverOrdner, "Databases", "KPPAT", "Users")).FullName, "kppuser"), "")
        ' The readable front end is an SQLite file with empty ExportPfad and ImportPfad rows. The
        ' unreadable one is plain text at the same path, used to make writing the export path
        ' fail.
        If frontendLesbar Then Frontend("KPPAT791/KPPAT.accde") Else Medium("KPPAT791/KPPAT.accde", "keine Datenbank")
        ' All media go under KPPAT791 beside the running program; Medium records that first folder
        ' so Dispose deletes it after the test.
        Medium("KPPAT791/KPPAT.ico", "ico")
        Medium("KPPAT791/Logos/Logo.bmp", "logo")
        Medium("KPPAT791/Logos/Aktiv.bmp", "aktiv")
        ' ja:=False answers No to every question, so the log question from the closing Abbrechen
        ' opens no editor. The returned texts keep the order in which the boxes appeared.
        Return Bedienen(
            Sub()
                Client.Forms.Setup.Show()
                Client.Forms.Setup.KPPAT_Installation.PerformClick()
                With Client.Forms.KPPAT
                    .DBName.Text = "KPPAT" : .DBBenutzer.Text = "kppuser" : .DBPasswort.Text = "Geheim1"
                    ' Index 2 is chosen for the 11.0 server, and with the Native Client 11 key
                    ' registered the install goes on past the native-client check.
                    .MeineServer.Text = "SRV\INST" : .Portnummer.Text = "1433" : .ServerVersion.SelectedIndex = 2
                    ' The INI checkbox follows iniOrdner: an empty string turns the extra INI copy
                    ' off.
                    .Exportpfad.Text = export : .IniDateiErstellen.Checked = iniOrdner <> "" : .IniPfad.Text = iniOrdner
                    .InstallKPPAT.PerformClick()
                End With
                ' Abbrechen also closes the log, as Abbruch_schliesst_das_Protokoll_und_zeigt_es
                ' proves, so callers can read gLogdatei directly afterwards.
                Client.Forms.Setup.Abbrechen.PerformClick()
            End Sub, ja:=False)
    End Function

    <Fact>
    Public Sub Installation_ueber_Weiter()
        ' The Ini folder exists beforehand, the export folder does not; the install is expected to
        ' create the export folder, checked further down.
        Dim iniOrdner = Directory.CreateDirectory(Path.Combine(Wurzel, "Ini")).FullName
        Dim export = Path.Combine(Wurzel, "Export")
        Dim meldungen = Installieren(export, iniOrdner)

        ' Exactly two messages are expected: the success notice from the install click and the log
        ' question from the closing Abbrechen, answered No.
        Assert.Equal({"Die Anwendung KPPAT 7.91 wurde installiert.", "Installationsprotokoll ansehen?"}, meldungen)
        Dim programm = Path.Combine(Wurzel, "ProgramFiles", "KPPATSQL")
        Assert.Equal("logo", File.ReadAllText(Path.Combine(programm, "Logo.bmp")))
        Assert.Equal("aktiv", File.ReadAllText(Path.Combine(programm, "Aktiv.bmp")))
        Assert.Equal("ico", File.ReadAllText(Path.Combine(programm, "KPPAT.ico")))
        ' Both front-end parameters get the export path with a trailing backslash, while the INI's
        ' Exportpfad line below carries it without one.
        Assert.Equal(export & "\", Parameter(Path.Combine(programm, "KPPAT.accde"), "ExportPfad"))
        Assert.Equal(export & "\", Parameter(Path.Combine(programm, "KPPAT.accde"), "ImportPfad"))
        Assert.True(Directory.Exists(export))
        Using k = Registry.LocalMachine.OpenSubKey("SOFTWARE\LORDAVEX\KPPATSQL")
            ' The expected values join the parts with a literal backslash after Path.Combine.
            ' Where the path separator is a slash, they therefore mix both separators.
            Assert.Equal(Path.Combine(Wurzel, "ProgramFiles") & "\KPPATSQL\", k.GetValue("InstallLocation"))
            Assert.Equal(Path.Combine(Wurzel, "ALLUSERSPROFILE", "Desktop") & "\KPP Auswahltool SQL.lnk", k.GetValue("DesktopLink"))
            Assert.Equal(Path.Combine(Wurzel, "ALLUSERSPROFILE", "Start Menu") & "\KPP Auswahltool SQL.lnk", k.GetValue("StartmenuLink"))
        End Using
        ' WshShortcut.Save wrote the shortcut as key=value lines, so plain line matching checks
        ' its target and its arguments. The arguments quote the copied front end's path.
        Dim verknuepfung = File.ReadAllLines(Path.Combine(Wurzel, "ALLUSERSPROFILE", "Desktop", "KPP Auswahltool SQL.lnk"))
        Assert.Contains("TargetPath=C:\Office\MSACCESS.EXE", verknuepfung)
        Assert.Contains("Arguments=""" & Path.Combine(Wurzel, "ProgramFiles") & "\KPPATSQL\KPPAT.accde""", verknuepfung)
        Assert.True(File.Exists(Path.Combine(Wurzel, "ALLUSERSPROFILE", "Start Menu", "KPP Auswahltool SQL.lnk")))
        ' The same lines are expected in both INI files, the one in the program folder and the one
        ' in the chosen Ini folder. Both are read as code page 1252.
        For Each ini In {Path.Combine(programm, "KPPAT.INI"), Path.Combine(iniOrdner, "KPPAT.INI")}
            Dim zeilen = File.ReadAllLines(ini, Text.Encoding.GetEncoding(1252))
            Assert.Equal("[Verbindungen]", zeilen(0))
            Assert.Contains("SQLServer1=SRV\INST,1433", zeilen)
            Assert.Contains("SQLDBName1=KPPAT", zeilen)
            Assert.Contains("SQLPW1=Ffgfhn0#######", zeilen)
            ' The OLE DB line carries the provider, user, database and server with port, but no
            ' password. The password only has its own SQLPW1 line, and not in plain text.
            Assert.Contains("VerbindungOLEDB1=Provider=SQLNCLI11;Persist Security Info=True;User ID=kppuser;Initial Catalog=KPPAT;Data Source=SRV\INST,1433", zeilen)
            Assert.Contains("Exportpfad=" & export, zeilen)
        Next
        ' Read without Protokoll because the closing Abbrechen inside Installieren already closed
        ' the log.
        Dim log = File.ReadAllText(Funktionen.gLogdatei)
        Assert.Contains("Verbindung zum Server hergestellt.", log)
        Assert.Contains("INI-Datei erstellt.", log)
        Assert.Contains("KPPAT-Frontendinstallation beendet", log)
    End Sub

    <Fact>
    Public Sub Installation_mit_unlesbarem_Frontend_ist_fehlerhaft()
        ' With a plain-text front end and no INI folder, the expected result is the error notice
        ' first and a log line saying the export path could not be written.
        Dim meldungen = Installieren(Path.Combine(Wurzel, "Export"), "", frontendLesbar:=False)
        Assert.StartsWith("Die Installation der Anwendung KPPAT 7.91 ist fehlerhaft", meldungen(0))
        Assert.Contains("Exportpfad konnte nicht in das Frontend eingetragen werden", File.ReadAllText(Funktionen.gLogdatei))
    End Sub

    <Fact>
    Public Sub Start_ohne_Access_gibt_den_Hinweis_auf_die_Runtime()
        ' No Office key is registered here, so the start should enable the runtime button and show
        ' the missing-Access text. Clicking the button gives only the download hint.
        Dim meldungen = Bedienen(Sub()
                                     Client.Forms.Setup.Show()
                                     Assert.True(Client.Forms.Setup.AccessRuntime.Enabled)
                                     Assert.Contains("Keine passende Access-Version gefunden", Client.Forms.Setup.OfficePfad.Text)
                                     Client.Forms.Setup.AccessRuntime.PerformClick()
                                 End Sub)
        Assert.Equal({"Die Access-Runtime-Umgebung steht kostenlos im Microsoft-Download-Bereich zur Verfügung."}, meldungen)
        Assert.Contains("Fehler: Keine passende MS Access Version gefunden", Protokoll(Funktionen.gLogW, Funktionen.gLogdatei))
    End Sub

    <Fact>
    Public Sub NativeClient_wird_ueber_msiexec_installiert()
        ' The package file's text is the Native Client 11 registry path. The test expects the
        ' click to run the package, leave that key in the registry and disable the button.
        Medium("SQLNativeClient11/NC32/sqlncli.msi", NativeClient11)
        Bedienen(Sub()
                     Client.Forms.Setup.Show()
                     Client.Forms.Setup.NativeClient11.PerformClick()
                     Assert.False(Client.Forms.Setup.NativeClient11.Enabled)
                 End Sub)
        Assert.NotNull(Registry.LocalMachine.OpenSubKey(NativeClient11))
        Assert.Contains("Installation SQL Server Native Client für SQL Server 2012 oder höher 32 Bit abgeschlossen.", Protokoll(Funktionen.gLogW, Funktionen.gLogdatei))
    End Sub

    <Fact>
    Public Sub NativeClient_ohne_Paket_schlaegt_fehl()
        ' With no package beside the program, the install is expected to fail: the button stays
        ' enabled and the log records the failure.
        Bedienen(Sub()
                     Client.Forms.Setup.Show()
                     Client.Forms.Setup.NativeClient11.PerformClick()
                     Assert.True(Client.Forms.Setup.NativeClient11.Enabled)
                 End Sub)
        Assert.Contains("oder höher 32 Bit fehlgeschlagen", Protokoll(Funktionen.gLogW, Funktionen.gLogdatei))
    End Sub

    <Fact>
    Public Sub Serversuche_listet_nur_Server_mit_dem_Login()
        ' Three servers give three cases. SRVA, version 13.0, has the login kppuser; SRVB has only
        ' another login; SRVC has dritter and an empty Version file. A server is expected in the
        ' list only when it has a login of the typed user name.
        Schluessel(NativeClient11)
        Server("SRVA", "13.0.1601.5", "kppuser", "Geheim1")
        Server("SRVB", "11.0.7001.0", "anderer", "Geheim1")
        Server("SRVC", "", "dritter", "Geheim1")
        Dim meldungen = Bedienen(Sub()
                                     Client.Forms.Setup.Show()
                                     Client.Forms.Setup.KPPAT_Installation.PerformClick()
                                     With Client.Forms.KPPAT
                                         .DBName.Text = "KPPAT" : .DBBenutzer.Text = "kppuser" : .DBPasswort.Text = "Geheim1"
                                         .Server_suchen.PerformClick()
                                         Assert.Equal({"SRVA"}, .MeineServer.Items.Cast(Of String))
                                         Assert.Equal("SRVA", .MeineServer.Text)
                                         ' Version 13.0 is suggested as SQL Server 2016.
                                         Assert.Equal("SQL Server 2016", .ServerVersion.SelectedItem)
                                         .DBBenutzer.Text = "niemand"
                                         .Server_suchen.PerformClick()
                                         ' With no matching login the list is emptied. The single
                                         ' message checked at the end is the not-found notice,
                                         ' which fits this empty search.
                                         Assert.Empty(.MeineServer.Items)
                                         .DBBenutzer.Text = "dritter"
                                         .Server_suchen.PerformClick()
                                         Assert.Equal({"SRVC"}, .MeineServer.Items.Cast(Of String))
                                         ' An empty Version file yields "Version unbekannt" in the
                                         ' local versions list.
                                         Assert.Equal("Version unbekannt", .LocalServerVersions.SelectedItem)
                                     End With
                                 End Sub)
        Assert.Single(meldungen)
        Assert.StartsWith("Es wurde keine KPPAT-Datenbank auf erreichbaren SQL Servern gefunden.", meldungen(0))
    End Sub

    <Fact>
    Public Sub Deinstallation_nach_Installation()
        ' With an empty INI folder no extra INI is made. The install leaves the program folder,
        ' two shortcuts and the registry key, and the uninstall must remove all of them.
        Installieren(Path.Combine(Wurzel, "Export"), "")
        Dim meldungen = Bedienen(Sub()
                                     Client.Forms.Setup.Show()
                                     Client.Forms.Setup.Deinstallieren.PerformClick()
                                 End Sub)
        Assert.Equal({"Die Deinstallation der Anwendung KPP Auswahltool SQL wurde vollständig durchfgeführt."}, meldungen)
        Assert.False(Directory.Exists(Path.Combine(Wurzel, "ProgramFiles", "KPPATSQL")))
        Assert.Empty(Directory.GetFiles(Path.Combine(Wurzel, "ALLUSERSPROFILE"), "*.lnk", SearchOption.AllDirectories))
        Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\LORDAVEX\KPPATSQL"))
    End Sub

    <Fact>
    Public Sub Deinstallation_ohne_Programmordner_ist_unvollstaendig()
        Installieren(Path.Combine(Wurzel, "Export"), "")
        ' Deleting the program folder beforehand makes the uninstall's folder step fail, so the
        ' incomplete notice and its log line are expected instead.
        Directory.Delete(Path.Combine(Wurzel, "ProgramFiles", "KPPATSQL"), True)
        Dim meldungen = Bedienen(Sub()
                                     Client.Forms.Setup.Show()
                                     Client.Forms.Setup.Deinstallieren.PerformClick()
                                 End Sub)
        Assert.Equal({"Die Deinstallation der Anwendung KPP Auswahltool SQL konnte nicht vollständig durchgeführt werden. Eventuell müssen Sie einige Dateien manuell entfernen."}, meldungen)
        Assert.Contains("Programmordner konnte nicht gelöscht werden.", Protokoll(Funktionen.gLogW, Funktionen.gLogdatei))
    End Sub

    <Fact>
    Public Sub Abbruch_schliesst_das_Protokoll_und_zeigt_es()
        Dim meldungen As New List(Of String)
        ' ImEditor puts a notepad.exe script first on PATH and Bedienen answers Yes by default.
        ' The log question therefore opens the log in that script, which writes down the path it
        ' received.
        Dim geoeffnet = ImEditor(Sub()
                                     Client.Forms.Setup.Show()
                                     Client.Forms.Setup.Abbrechen.PerformClick()
                                     Assert.False(Client.Forms.Setup.Visible)
                                 End Sub, meldungen)
        Assert.Equal({"Installationsprotokoll ansehen?"}, meldungen)
        ' A closed StreamWriter reports Nothing for BaseStream, so this proves Abbrechen closed
        ' the log before showing it.
        Assert.Null(Funktionen.gLogW.BaseStream)
        ' The script received exactly the log's path, so the program opened the same file it wrote
        ' to.
        Assert.Equal(Funktionen.gLogdatei, geoeffnet)
    End Sub

    <Fact>
    Public Sub Eingaben_werden_der_Reihe_nach_geprueft()
        ' The only server is SRV while the inputs name NIRGENDS, so the last check fails on
        ' reachability.
        Server("SRV", "11.0.7001.0", "kppuser", "Geheim1")
        Dim meldungen = Bedienen(
            Sub()
                Client.Forms.Setup.Show()
                Client.Forms.Setup.KPPAT_Installation.PerformClick()
                With Client.Forms.KPPAT
                    ' Emptying Installationspfad and ticking the INI box make the folder check and
                    ' the INI-path check take part.
                    .Installationspfad.Text = "" : .IniDateiErstellen.Checked = True
                    ' The last step registers Native Client 11 only after the version is chosen,
                    ' so the native-client message comes once, just before the reachability
                    ' message.
                    Dim schritte As New List(Of Action) From {
                        Sub() .DBName.Text = "KPPAT", Sub() .DBBenutzer.Text = "kppuser", Sub() .DBPasswort.Text = "Geheim1",
                        Sub() .Installationspfad.Text = Path.Combine(Wurzel, "ProgramFiles"), Sub() .MeineServer.Text = "NIRGENDS",
                        Sub() .IniPfad.Text = Wurzel, Sub() .ServerVersion.SelectedIndex = 2, Sub() Schluessel(NativeClient11)}
                    ' There is one click before any input and one after each of eight fixes: nine
                    ' clicks and nine messages. Each fix clears one check, so the messages list
                    ' the checks in the order the program runs them.
                    .InstallKPPAT.PerformClick()
                    For Each schritt In schritte
                        schritt()
                        .InstallKPPAT.PerformClick()
                    Next
                End With
            End Sub)
        Assert.Equal({"Bitte geben Sie den gewünschten Namen für die Datenbank des Auswahltools an.",
                      "Bitte geben Sie den gewünschten Namen für den SQL-Benutzer an.",
                      "Bitte geben Sie das gewünschte Passwort für den SQL-Benutzer an.",
                      "Bitte geben Sie den Installationsordner an.",
                      "Bitte geben Sie den Servernamen an.",
                      "Bitte geben Sie den Ordner an, in dem die INI-Datei erzeugt werden soll.",
                      "Bitte geben Sie die Version des SQL Servers an, auf dem sich die KPPAT-Datenbank befindet.",
                      "Für die ausgewählte Serverversion wurde noch kein passender Native Client installiert. Bitte installieren Sie zunächst die korrekte Version.",
                      "Der ausgewählte Server oder die Datenbank existiert nicht" & vbNewLine & "oder ist nicht erreichbar." & vbNewLine & "Bitte korrigieren Sie Ihre Eingabe."}, meldungen)
        ' Failed checks must not create the program folder.
        Assert.False(Directory.Exists(Path.Combine(Wurzel, "ProgramFiles", "KPPATSQL")))
    End Sub

    <Fact>
    Public Sub Verbindungspruefung_braucht_Server_Passwort_und_Datenbankbenutzer()
        ' Both logins share a password, but only kppuser is a user of the KPPAT database. This
        ' lets fremd test the database-user check apart from the password.
        Dim serverOrdner = Server("SRV", "11.0.7001.0", "kppuser", "Geheim1", "fremd", "Geheim1")
        Directory.CreateDirectory(Path.Combine(serverOrdner, "Databases", "KPPAT", "Users"))
        File.WriteAllText(Path.Combine(serverOrdner, "Databases", "KPPAT", "Users", "kppuser"), "")
        ' The log is made ready first because Verbindung_pruefen logs its connection string. It
        ' reads the database, user and password from the globals set next.
        Funktionen.LogDatei_Bereitstellen()
        Funktionen.gSQLDBNAme = "KPPAT" : Funktionen.gSQLUser = "kppuser" : Funktionen.gSQLPasswort = "Geheim1"
        ' A known server with a port connects; an unknown name or an empty provider fails.
        Assert.True(Funktionen.Verbindung_pruefen("SRV,1433", "SQLNCLI11"))
        Assert.False(Funktionen.Verbindung_pruefen("ANDERER", "SQLNCLI11"))
        Assert.False(Funktionen.Verbindung_pruefen("SRV", ""))
        Funktionen.gSQLUser = "fremd"
        Assert.False(Funktionen.Verbindung_pruefen("SRV", "SQLNCLI11"))
        ' gSQLUser is still fremd here, so this call has both a wrong user and a wrong password.
        Funktionen.gSQLPasswort = "falsch"
        Assert.False(Funktionen.Verbindung_pruefen("SRV", "SQLNCLI11"))
        Dim log = Protokoll(Funktionen.gLogW, Funktionen.gLogdatei)
        ' The logged connection string masks the password with asterisks, and the plain password
        ' appears nowhere in the log.
        Assert.Contains("Verbindungsfolge:Provider=SQLNCLI11;Password=*****;", log)
        Assert.DoesNotContain("Geheim1", log)
    End Sub

    <Fact>
    Public Sub NativeClient_passend_zur_Serverversion()
        ' KorrekterNativeClientInstalliert reads the selected entry of the box it gets and sets
        ' gProvider, as the checks below show. The five entries run from 2008 to 2017.
        Funktionen.LogDatei_Bereitstellen()
        Dim versionen As New ComboBox
        versionen.Items.AddRange({"SQL Server 2008", "SQL Server 2008 R2", "SQL Server 2012", "SQL Server 2016", "SQL Server 2017"})
        Dim erwartet As Func(Of Integer, Boolean) = Function(i)
                                                         versionen.SelectedIndex = i
                                                         Return Funktionen.KorrekterNativeClientInstalliert(versionen)
                                                     End Function
        ' With no Native Client key every version fails, and no provider is found even for an 11.0
        ' server.
        Assert.Equal({False, False, False, False, False}, Enumerable.Range(0, 5).Select(erwartet))
        Assert.Equal("", Funktionen.Provider_Bestimmen("11.0.7001.0"))
        Schluessel("SOFTWARE\Microsoft\Microsoft SQL Server Native Client 10.0\Currentversion")
        ' Native Client 10 alone covers indexes 0 and 1 (2008, 2008 R2) and not 2 to 4. It leaves
        ' gProvider at SQLNCLI10, and a 13.0 server still gets no provider.
        Assert.Equal({True, True, False, False, False}, Enumerable.Range(0, 5).Select(erwartet))
        Assert.Equal("SQLNCLI10", Funktionen.gProvider)
        Assert.Equal("SQLNCLI10", Funktionen.Provider_Bestimmen("10.50.6000.34"))
        Assert.Equal("", Funktionen.Provider_Bestimmen("13.0.1601.5"))
        Schluessel(NativeClient11)
        ' With Native Client 11 added every version passes, and gProvider ends at SQLNCLI11 with
        ' its ODBC name.
        Assert.Equal({True, True, True, True, True}, Enumerable.Range(0, 5).Select(erwartet))
        Assert.Equal("SQLNCLI11", Funktionen.gProvider)
        Assert.Equal("SQL Server Native Client 11.0", Funktionen.gProviderODBC)
        ' 11.0, 14.0 and an unknown version map to SQLNCLI11, yet 10.0 keeps SQLNCLI10 although
        ' both clients are registered.
        Assert.Equal({"SQLNCLI11", "SQLNCLI11", "SQLNCLI11", "SQLNCLI10"}, {"11.0.7001.0", "14.0.1000.169", "Version unbekannt", "10.0.6000.29"}.Select(AddressOf Funktionen.Provider_Bestimmen))
        ' This test has no Bedienen or Protokoll, so it closes the log it opened itself.
        Funktionen.gLogW.Close()
    End Sub

    <Fact>
    Public Sub Serverversion_wird_vorgeschlagen()
        Dim server As New ComboBox, lokal As New ComboBox, version As New ComboBox
        ' Each found version is selected in turn, and the suggestion is read back as the version
        ' list's index.
        Dim gefunden = {"10.0.6000.29", "10.50.6000.34", "11.0.7001.0", "13.0.1601.5", "14.0.1000.169", "15.0.2000.5"}
        server.Items.AddRange(gefunden)
        lokal.Items.AddRange(gefunden)
        version.Items.AddRange({"SQL Server 2008", "SQL Server 2008 R2", "SQL Server 2012", "SQL Server 2016", "SQL Server 2017"})
        Dim vorschlaege As New List(Of Integer)
        For i = 0 To gefunden.Length - 1
            server.SelectedIndex = i
            Funktionen.SQLVersion_vorschlagen(lokal, server, version)
            vorschlaege.Add(version.SelectedIndex)
        Next
        ' Trace: 10.0→0 (2008), 10.50→1 (2008 R2), 11.0→2 (2012), 13.0→3 (2016), 14.0→4 (2017).
        ' 15.0 also gives 4, the last entry.
        Assert.Equal({0, 1, 2, 3, 4, 4}, vorschlaege)
    End Sub

    <Fact>
    Public Sub INI_Wert_wird_an_seiner_Stelle_ersetzt()
        Dim datei = Path.Combine(Wurzel, "KPPAT.INI")
        ' A blank line ends the first section before a second section begins, which shows where
        ' new keys land.
        File.WriteAllLines(datei, {"[Verbindungen]", "DBName1=alt", "SQLServer1=SRV", "", "[KPPAT]", "Exportpfad=C:\Export"})
        Dim ini As New SetupKPPAT_Netz_Client.INIDatei(datei)
        ' Section and key match without regard to case, and the replaced line takes the casing
        ' passed in, as dbname1=neu shows.
        ini.WertSchreiben("verbindungen", "dbname1", "neu")
        ini.WertSchreiben("Verbindungen", "Freigegeben1", "wahr")
        ini.WertSchreiben("Neu", "Schluessel", "Wert")
        ' A new key joins its section after the last key line and before the blank line. An
        ' unknown section is appended at the end with its key.
        Assert.Equal({"[Verbindungen]", "dbname1=neu", "SQLServer1=SRV", "Freigegeben1=wahr", "", "[KPPAT]", "Exportpfad=C:\Export", "[Neu]", "Schluessel=Wert"}, File.ReadAllLines(datei))
    End Sub

End Class
