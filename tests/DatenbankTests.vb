Imports Microsoft.Win32
Imports Datenbank = SetupKPPAT_Netz.My.MyProject
Imports Funktionen = SetupKPPAT_Netz.KPPFunktionen
Imports ClientFunktionen = SetupKPPAT_Netz_Client.KPPFunktionen

''' <summary>
''' The database setup's forms and functions are driven here, and ClientVerbindet checks the result
''' through the client setup's own connection check.
''' </summary>
Public Class DatenbankTests
    Inherits Bedienung

    ''' <summary>The client setup's connection check with the database's login.</summary>
    Private Shared Function ClientVerbindet(passwort As String) As Boolean
        ' Each call opens the client's log and sets the client globals. It then checks "SRV,1433"
        ' with Native Client 11 and closes the client's writer again.
        ClientFunktionen.LogDatei_Bereitstellen()
        ClientFunktionen.gSQLDBNAme = "KPPAT" : ClientFunktionen.gSQLUser = "kppuser" : ClientFunktionen.gSQLPasswort = passwort
        ClientVerbindet = ClientFunktionen.Verbindung_pruefen("SRV,1433", "SQLNCLI11")
        ClientFunktionen.gLogW.Close()
    End Function

    ''' <summary>A stand-in server with an administrator, the backup, and "KPP Datenbank erstellen"; then the close.</summary>
    Private Function Erstellen() As List(Of String)
        ' At first only the administrator sa exists, so the kppuser login that the client check
        ' later finds must come from the install.
        Schluessel(NativeClient11)
        Server("SRV", "11.0.7001.0", "sa", "Admin1")
        ' The install restores this backup beside the program;
        ' Fehler_beim_Anlegen_und_Entfernen_werden_gemeldet shows the restore failing while the
        ' file is missing.
        Medium("SQLDB/KPPATLeer791.bak", "leere Datenbank")
        ' ja:=False answers No to the closing log question, so no editor opens.
        Return Bedienen(Sub()
                            Datenbank.Forms.Setup.Show()
                            Datenbank.Forms.Setup.KPPDB.PerformClick()
                            With Datenbank.Forms.SQLAnbindung
                                .DBName.Text = "KPPAT" : .DBBenutzer.Text = "kppuser" : .DBPasswort.Text = "Geheim1"
                                .MeineServer.Text = "SRV" : .Portnummer.Text = "1433" : .ServerVersion.SelectedIndex = 2
                                .txtUserID.Text = "sa" : .txtPwd.Text = "Admin1"
                                .InstallDB.PerformClick()
                            End With
                            ' After a successful install the create button is disabled and the
                            ' cancel button reads Fertig!. Clicking it then closes the setup and
                            ' its log.
                            Assert.False(Datenbank.Forms.Setup.KPPDB.Enabled)
                            Assert.Equal("Fertig!", Datenbank.Forms.Setup.Abbrechen.Text)
                            Datenbank.Forms.Setup.Abbrechen.PerformClick()
                        End Sub, ja:=False)
    End Function

    <Fact>
    Public Sub Start_prueft_System_und_zeigt_Version()
        Schluessel(NativeClient11)
        Bedienen(Sub()
                     Datenbank.Forms.Setup.Show()
                     Assert.Equal("Setup KPP AT 7.91 (Netzwerkinstallation Datenbank) - Setupversion 7.91 vom 12.12.2019", Datenbank.Forms.Setup.Text)
                     Assert.Equal("Hinweise zur Installation:", Datenbank.Forms.Setup.Starttext.Text)
                     ' With Native Client 11 registered its install button is disabled, and the
                     ' log states that the client is present.
                     Assert.False(Datenbank.Forms.Setup.NativeClient11.Enabled)
                 End Sub)
        Dim log = Protokoll(Funktionen.gLogW, Funktionen.gLogdatei)
        Assert.StartsWith("Installationsprotokoll KPPAT 7.91 (Netzwerkinstallation Datenbank)", log)
        Assert.Contains("Native Client für SQL Server 2012 ist installiert", log)
    End Sub

    <Fact>
    Public Sub NativeClient_wird_ueber_msiexec_installiert()
        ' The package file's text is the registry path that must exist after the click.
        Medium("SQLNativeClient11/NC32/sqlncli.msi", NativeClient11)
        Bedienen(Sub()
                     Datenbank.Forms.Setup.Show()
                     Datenbank.Forms.Setup.NativeClient11.PerformClick()
                     Assert.False(Datenbank.Forms.Setup.NativeClient11.Enabled)
                 End Sub)
        Assert.NotNull(Registry.LocalMachine.OpenSubKey(NativeClient11))
        Assert.Contains("oder höher 32 Bit abgeschlossen.", Protokoll(Funktionen.gLogW, Funktionen.gLogdatei))
    End Sub

    <Fact>
    Public Sub Datenbank_erstellen()
        ' Two messages are expected: the install notice and the closing log question, answered No.
        Assert.Equal({"Die Datenbank KPPAT 7.91 wurde installiert.", "Installationsprotokoll ansehen?"}, Erstellen())
        Dim log = File.ReadAllText(Funktionen.gLogdatei)
        ' The login made by the install accepts its own password and rejects another one. The
        ' administrator's password never reaches the log.
        Assert.True(ClientVerbindet("Geheim1"))
        Assert.False(ClientVerbindet("falsch"))
        Assert.Contains("Anlegen des Benutzers kppuser als db_owner abgeschlossen.", log)
        Assert.DoesNotContain("Admin1", log)
    End Sub

    <Fact>
    Public Sub Deinstallieren_nach_Suche_mit_integrierter_Sicherheit()
        ' Erstellen leaves SRV with the kppuser login and the database, so the search below finds
        ' the server by that login.
        Erstellen()
        Dim meldungen = Bedienen(Sub()
                                     Datenbank.Forms.Setup.Show()
                                     Datenbank.Forms.Setup.Deinstallieren.PerformClick()
                                     With Datenbank.Forms.UnInstall
                                         .DBName.Text = "KPPAT" : .DBBenutzer.Text = "kppuser" : .DBPasswort.Text = "Geheim1"
                                         .Suche.PerformClick()
                                         Assert.Equal({"SRV"}, .MeineServer.Items.Cast(Of String))
                                         ' The 11.0 server is suggested as SQL Server 2012.
                                         Assert.Equal("SQL Server 2012", .ServerVersion.SelectedItem)
                                         ' With integrated security ticked, no administrator name
                                         ' or password is typed, and the uninstall is still
                                         ' expected to succeed.
                                         .chkIntSec.Checked = True
                                         .UnInstallDB.PerformClick()
                                     End With
                                     Assert.False(Datenbank.Forms.Setup.Deinstallieren.Enabled)
                                 End Sub)
        Assert.Equal({"Die Deinstallation der Datenbank KPPAT wurde vollständig durchgeführt."}, meldungen)
        Assert.Contains("Löschen des Logins kppuser abgeschlossen.", Protokoll(Funktionen.gLogW, Funktionen.gLogdatei))
        ' After the uninstall the client's check fails with the former password, matching the log
        ' line about the deleted login.
        Assert.False(ClientVerbindet("Geheim1"))
    End Sub

    <Fact>
    Public Sub Serversuche_findet_Server_ohne_Versionsangabe()
        Schluessel(NativeClient11)
        ' With an empty Version file the search still lists the server, with "Version unbekannt".
        Server("SRV", "", "kppuser", "Geheim1")
        Bedienen(Sub()
                     Datenbank.Forms.Setup.Show()
                     Datenbank.Forms.Setup.Deinstallieren.PerformClick()
                     With Datenbank.Forms.UnInstall
                         .DBName.Text = "KPPAT" : .DBBenutzer.Text = "kppuser" : .DBPasswort.Text = "Geheim1"
                         .Suche.PerformClick()
                         Assert.Equal({"SRV"}, .MeineServer.Items.Cast(Of String))
                         Assert.Equal("Version unbekannt", .LocalServerVersions.SelectedItem)
                     End With
                 End Sub)
    End Sub

    <Fact>
    Public Sub Abbrechen_schliesst_das_Protokoll_und_zeigt_es()
        Dim meldungen As New List(Of String)
        ' As in the client test, answering Yes opens the closed log in the notepad.exe script,
        ' which receives gLogdatei.
        Dim geoeffnet = ImEditor(Sub()
                                     Datenbank.Forms.Setup.Show()
                                     Datenbank.Forms.Setup.Abbrechen.PerformClick()
                                     Assert.False(Datenbank.Forms.Setup.Visible)
                                 End Sub, meldungen)
        Assert.Equal({"Installationsprotokoll ansehen?"}, meldungen)
        Assert.Null(Funktionen.gLogW.BaseStream)
        Assert.Equal(Funktionen.gLogdatei, geoeffnet)
    End Sub

    <Fact>
    Public Sub Eingaben_werden_der_Reihe_nach_geprueft()
        Dim meldungen = Bedienen(
            Sub()
                Datenbank.Forms.Setup.Show()
                Datenbank.Forms.Setup.KPPDB.PerformClick()
                With Datenbank.Forms.SQLAnbindung
                    ' There is one click before any input and one after each of seven steps,
                    ' giving eight messages. After txtUserID the empty password is reported.
                    ' Ticking integrated security then skips the password and disables txtPwd.
                    Dim schritte As New List(Of Action) From {
                        Sub() .DBName.Text = "KPPAT", Sub() .DBBenutzer.Text = "kppuser", Sub() .DBPasswort.Text = "Geheim1",
                        Sub() .MeineServer.Text = "SRV", Sub() .txtUserID.Text = "sa", Sub() .chkIntSec.Checked = True,
                        Sub() .ServerVersion.SelectedIndex = 3}
                    ' No Native Client key is registered in this test, so the last click, after
                    ' choosing index 3, stops at the native-client check.
                    .InstallDB.PerformClick()
                    For Each schritt In schritte
                        schritt()
                        .InstallDB.PerformClick()
                    Next
                    Assert.False(.txtPwd.Enabled)
                End With
                ' Nothing was installed, so the create button stays enabled.
                Assert.True(Datenbank.Forms.Setup.KPPDB.Enabled)
            End Sub)
        Assert.Equal({"Bitte geben Sie den gewünschten Namen für die Datenbank des Auswahltools an.",
                      "Bitte geben Sie den gewünschten Namen für den SQL-Benutzer an.",
                      "Bitte geben Sie das gewünschte Passwort für den SQL-Benutzer an.",
                      "Bitte geben Sie den Servernamen an.",
                      "Bitte geben Sie den SQL-Benutzer an.",
                      "Bitte geben Sie das Passwort an.",
                      "Bitte geben Sie die Version des SQL Servers an, auf dem die KPPAT-Datenbank angelegt werden soll.",
                      "Für die ausgewählte Serverversion wurde noch kein passender Native Client installiert. Bitte installieren Sie zunächst die korrekte Version."}, meldungen)
    End Sub

    <Fact>
    Public Sub Fehler_beim_Anlegen_und_Entfernen_werden_gemeldet()
        ' The server has only sa/Admin1 and an existing database VORHANDEN with an empty Users
        ' folder. No backup lies beside the program yet.
        Dim serverOrdner = Server("SRV", "11.0.7001.0", "sa", "Admin1")
        Directory.CreateDirectory(Path.Combine(serverOrdner, "Databases", "VORHANDEN", "Users"))
        Dim meldungen = Bedienen(
            Sub()
                ' The functions are called directly, without forms, but on the UI thread, so each
                ' failure's message box is recorded by Bedienen.
                Funktionen.LogDatei_Bereitstellen()
                Funktionen.gProvider = "SQLNCLI11" : Funktionen.gSQLUser = "kppuser" : Funktionen.gSQLPasswort = "Geheim1"
                Funktionen.gSQLDBNAme = "KPPAT"
                ' Trace: a wrong admin password fails at the admin connection. The right one fails
                ' at restoring KPPAT because the backup is missing. With the backup laid,
                ' restoring into the existing VORHANDEN fails. Deleting KPPAT, never made, fails.
                ' That gives three install notices, then the uninstall notice at index 3.
                Funktionen.Installation("SRV", "sa", "falsch")
                Funktionen.Installation("SRV", "sa", "Admin1")
                Medium("SQLDB/KPPATLeer791.bak", "leere Datenbank")
                Funktionen.gSQLDBNAme = "VORHANDEN"
                Funktionen.Installation("SRV", "sa", "Admin1")
                Funktionen.gSQLDBNAme = "KPPAT"
                Funktionen.Deinstallation("SRV", "sa", "Admin1")
            End Sub)
        Assert.Equal(3, meldungen.Where(Function(m) m.StartsWith("Die Installation der Datenbank KPPAT 7.91 ist fehlerhaft")).Count)
        Assert.Equal("Die Deinstallation der Datenbank KPPAT konnte nicht vollständig durchgeführt werden. Bitte überprüfen Sie das Installationsprotokoll, das beim Schließen des Setups angezeigt wird.", meldungen(3))
        Dim log = Protokoll(Funktionen.gLogW, Funktionen.gLogdatei)
        Assert.Contains("Verbindung zum Server als Administrator fehlgeschlagen.", log)
        Assert.Contains("Wiederherstellen der Datenbank KPPAT aus " & SetupOrdner & "\SQLDB\KPPATLeer791.bak fehlgeschlagen.", log)
        Assert.Contains("Wiederherstellen der Datenbank VORHANDEN aus", log)
        Assert.Contains("Löschen der Datenbank KPPAT fehlgeschlagen.", log)
        ' No install got past the restore, so no login was created and VORHANDEN gained no user.
        Assert.DoesNotContain("Anlegen des Logins", log)
        Assert.Empty(Directory.GetFiles(Path.Combine(serverOrdner, "Databases", "VORHANDEN", "Users")))
    End Sub

End Class
