' Installs a database client frontend from a Windows Forms dialog. The user enters a database
' name, user, password, server, optional port, SQL Server version and target folders.
' InstallKPPAT_Click drives the whole run: it validates the input through Eingabepruefung, which
' also builds strServer. It then writes a registry key, creates folders, copies files, creates
' shortcuts, writes the export folder into the copied Access frontend and finally hands strServer
' to Verbindung_anlegen. Server_suchen_Click fills the server list, and choosing a server proposes
' a SQL Server version. The globals gSQLDBNAme, gSQLUser, gSQLPasswort, gFehler and gLogW are
' shared with routines outside this class.
Imports ADODB
Public Class KPPAT

    ''' <summary>
    ''' Holds the server name plus an optional ",port" suffix. Only Eingabepruefung sets it, and
    ''' InstallKPPAT_Click reads it only after validation has passed.
    ''' </summary>
    Dim strServer As String

    Private Sub Folderpath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Folderpath.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Installationspfad.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    ''' <summary>
    ''' Runs the install as a fixed sequence, moving the progress bar from 5 to 100. Each step
    ''' depends on the earlier ones: the frontend file is copied before it is opened, and validation
    ''' builds strServer before it is used.
    ''' </summary>
    Private Sub InstallKPPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallKPPAT.Click

        Dim AccdeDatei, Exportordner As String
        Dim WertInstallpfad As String
        Dim objLocalRegistry As Object
        Dim Quellordner As String
        Dim PfadLogos As String
        Dim cnnDB As New ADODB.Connection
        ' Because of On Error Resume Next, a failing step never stops the run. The registry write
        ' and the export path step check Err here and count into gFehler; most called routines
        ' count their own failures. gFehler chooses the final message.
        On Error Resume Next

        ' These three checks are the same as those in Server_suchen_Click. The shared globals are
        ' written only after all three fields are non-empty.
        If DBName.Text = "" Then
            MsgBox("Bitte geben Sie den gewünschten Namen für die Datenbank des Auswahltools an.")
            DBName.Focus()
            Exit Sub
        End If


        If DBBenutzer.Text = "" Then
            MsgBox("Bitte geben Sie den gewünschten Namen für den SQL-Benutzer an.")
            DBBenutzer.Focus()
            Exit Sub
        End If

        If DBPasswort.Text = "" Then
            MsgBox("Bitte geben Sie das gewünschte Passwort für den SQL-Benutzer an.")
            DBPasswort.Focus()
            Exit Sub
        End If

        gSQLDBNAme = DBName.Text
        gSQLPasswort = DBPasswort.Text
        gSQLUser = DBBenutzer.Text

        ' Reset on each run, so errors from an earlier attempt in the same session do not change
        ' the final message.
        gFehler = 0
        Fortschritt.Minimum = 0
        Fortschritt.Maximum = 100
        Fortschritt.Visible = True
        Meldung.Visible = True

        MeldungAnzeigenKPPAT("Überprüfe Eingaben...", 5)


        ' On most validation failures the progress bar and message stay visible; only a failed
        ' connection test hides them.
        If Eingabepruefung() = False Then
            Exit Sub
        End If

        ' Adds a trailing backslash, for example "C:\Ini" becomes "C:\Ini\". An empty field
        ' becomes "\".
        If Microsoft.VisualBasic.Right(IniPfad.Text, 1) <> "\" Then
            IniPfad.Text = IniPfad.Text + "\"
        End If

        gLogW.WriteLine(vbNewLine + "[" + Date.Now().ToString + "] " + "KPPAT-Frontendinstallation...")

        ' Resolves source folders next to the running setup executable. For an exe in D:\Setup,
        ' this gives D:\Setup\KPPAT791\ and D:\Setup\KPPAT791\Logos\.
        Quellordner = (New System.IO.FileInfo(Application.ExecutablePath)).DirectoryName + "\KPPAT791\"
        PfadLogos = Quellordner + "Logos\"


        WertInstallpfad = Installationspfad.Text

        If Microsoft.VisualBasic.Right(WertInstallpfad, 1) <> "\" Then
            WertInstallpfad = WertInstallpfad + "\"
        End If

        ' For example, "C:\Program Files" becomes "C:\Program Files\KPPATSQL\", so the frontend
        ' file is C:\Program Files\KPPATSQL\KPPAT.accde.
        WertInstallpfad = WertInstallpfad & "KPPATSQL\"

        AccdeDatei = WertInstallpfad + "KPPAT.accde"


        ' An empty export field becomes "\". The check below uses that value to skip creating a
        ' folder, but "\" is still written into both parameters later.
        Exportordner = Exportpfad.Text
        If Microsoft.VisualBasic.Right(Exportordner, 1) <> "\" Then
            Exportordner = Exportordner + "\"
        End If

        Meldung.Visible = True
        MeldungAnzeigenKPPAT("Lege KPPAT-Registry-Objekte an...", 10)
        gLogW.WriteLine("[" + Date.Now().ToString + "] " + "KPPAT-Registry-Objekte anlegen...")
        ' Binds late to the WMI StdRegProv registry provider. Its methods are called on an Object,
        ' so names and arguments are resolved only at run time.
        objLocalRegistry = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\default:StdRegProv")

        ' The key is created first so that SetStringValue has a key to write InstallLocation into.
        MeldungAnzeigenKPPAT("Installationskey anlegen...", 20)
        'Installationskey 
        objLocalRegistry.CreateKey(HKEY_LOCAL_MACHINE, gKeyPathAT)
        objLocalRegistry.SetStringValue(HKEY_LOCAL_MACHINE, gKeyPathAT, "InstallLocation", WertInstallpfad)

        ' Because nothing has cleared Err since On Error Resume Next, this check also catches a
        ' failed GetObject as well as a failed CreateKey or SetStringValue.
        If Err.Number <> 0 Then
            gLogW.WriteLine("[" + Date.Now().ToString + "] " + "KPPAT-Registry-Objekte konnten nicht angelegt werden, Fehler: " + Err.Description)
            gFehler += 1
            Err.Clear()

        Else
            gLogW.WriteLine("[" + Date.Now().ToString + "] " + "KPPAT-Registry-Objekte angelegt.")
        End If


        Runtime_Regkey()

        MeldungAnzeigenKPPAT("Ordner anlegen...", 30)
        PruefeOrdner(WertInstallpfad, "Installationsordner")
        ' Called after PruefeOrdner on the same install path.
        RechteVergebenOrdner(WertInstallpfad)

        If Exportordner <> "\" Then
            PruefeOrdner(Exportordner, "Exportordner")
        End If

        MeldungAnzeigenKPPAT("Dateien kopieren...", 40)
        ' The .accde must be in place before it is opened by the OLE DB connection further down.
        DateiKopieren(Quellordner, WertInstallpfad, "KPPAT.accde")
        DateiKopieren(Quellordner, WertInstallpfad, "KPPAT.ico")


        ' The logo bitmaps come from the Logos subfolder, not from the main source folder.
        If VorlagenLogosKopieren.Checked = True Then
            DateiKopieren(PfadLogos, WertInstallpfad, "Logo.bmp")
            DateiKopieren(PfadLogos, WertInstallpfad, "Aktiv.bmp")

        End If

        MeldungAnzeigenKPPAT("Shell-Objekte anlegen...", 50)
        If Verknuepfung.Checked = True Then
            MeldungAnzeigenKPPAT("Desktop-Verknüpfungen erstellen...", 60)
            VerknuepfungenAnlegen(WertInstallpfad, "Desktop")

        End If

        If Startmenue.Checked = True Then
            MeldungAnzeigenKPPAT("Startmenu-Verknüpfungen erstellen...", 70)
            VerknuepfungenAnlegen(WertInstallpfad, "Startmenu")
        End If

        MeldungAnzeigenKPPAT("Exportpfad eintragen...", 80)
        ' Opens the just-copied frontend through the ACE OLE DB provider so its parameter table
        ' can be updated directly.
        cnnDB.Open("provider=Microsoft.ACE.OLEDB.12.0;data source=" + AccdeDatei)

        ' ExportPfad and ImportPfad both receive the same folder. Single quotes are doubled for
        ' the SQL literal, so a folder named O'Neil is written as O''Neil.
        cnnDB.Execute("Update _tabSystemparameter SET ParameterWert = '" + Replace(Exportordner, "'", "''") + "' WHERE Parametername='ExportPfad';")
        cnnDB.Execute("Update _tabSystemparameter SET ParameterWert = '" + Replace(Exportordner, "'", "''") + "' WHERE Parametername='ImportPfad';")
        cnnDB.Close()
        cnnDB = Nothing

        ' Counts at most one error for the whole open, update and close block. It also catches any
        ' error left uncleared in Err by the earlier steps since the registry check.
        If Err.Number <> 0 Then
            gLogW.WriteLine("[" + Date.Now().ToString + "] " + "Exportpfad konnte nicht in das Frontend eingetragen werden, Fehler: " + Err.Description)
            gFehler += 1
            Err.Clear()
        End If

        MeldungAnzeigenKPPAT("Verbindung zur Datenbank eintragen...", 90)

        ' Passes the server string built during validation, for example "SRV\INST,1433".
        Verbindung_anlegen(strServer)

        cnnDB.Close()
        cnnDB = Nothing
        objLocalRegistry = Nothing

        MeldungAnzeigenKPPAT("Fertig!", 100)
        ' The message depends only on gFehler, so a failing step that does not count into gFehler
        ' still ends with the success message.
        If gFehler > 0 Then
            MsgBox("Die Installation der Anwendung KPPAT 7.91 ist fehlerhaft, bitte überprüfen Sie das Installationsprotokoll, das beim Schließen des Setups angezeigt wird.")
        Else
            MsgBox("Die Anwendung KPPAT 7.91 wurde installiert.")
        End If
        gLogW.WriteLine("[" + Date.Now().ToString + "] " + "KPPAT-Frontendinstallation beendet...")
        ' The form closes first; then the Setup form's cancel button is relabelled "Fertig".
        Me.Close()
        Setup.Abbrechen.Text = "Fertig"


    End Sub
    ''' <summary>
    ''' Returns True unless a check fails. Each failing check shows a message, usually sets focus to
    ''' the field and returns False at once. The local field checks and the native client check run
    ''' before the network connection test.
    ''' </summary>
    Private Function Eingabepruefung() As Boolean
        Eingabepruefung = True
        If Installationspfad.Text = "" Then
            MsgBox("Bitte geben Sie den Installationsordner an.")
            Installationspfad.Focus()
            Eingabepruefung = False
            Exit Function
        End If
        If MeineServer.Text = "" Then
            MsgBox("Bitte geben Sie den Servernamen an.")
            MeineServer.Focus()
            Eingabepruefung = False
            Exit Function
        End If

        ' The INI folder is required only when the INI option is checked.
        If IniDateiErstellen.Checked And IniPfad.Text = "" Then
            MsgBox("Bitte geben Sie den Ordner an, in dem die INI-Datei erzeugt werden soll.")
            IniPfad.Focus()
            Eingabepruefung = False
            Exit Function
        End If

        ' The version list is filled in KPPAT_Load, so this fails only when no entry has been
        ' selected.
        If ServerVersion.SelectedItem Is Nothing OrElse ServerVersion.SelectedItem.ToString = "" Then
            MsgBox("Bitte geben Sie die Version des SQL Servers an, auf dem sich die KPPAT-Datenbank befindet.")
            ServerVersion.Focus()
            Eingabepruefung = False
            Exit Function
        End If

        ' überprüfen, ob der passende Microsoft Native client installiert wurde

        If KorrekterNativeClientInstalliert(ServerVersion) = False Then
            MsgBox("Für die ausgewählte Serverversion wurde noch kein passender Native Client installiert. Bitte installieren Sie zunächst die korrekte Version.")
            Eingabepruefung = False
            Exit Function

        End If


        MeldungAnzeigenKPPAT("Überprüfe Eingaben...", 10)

        ' Verbindungsstring zum ausgewählten Server und Datenbank aufbauen:

        strServer = MeineServer.Text

        ' Len returns the length, and any non-zero value counts as True. For example, server
        ' "SRV\INST" with port "1433" becomes "SRV\INST,1433".
        If Len(Portnummer.Text) Then
            strServer = strServer + ("," + Portnummer.Text)
        End If


        ' This is the only failing exit that hides the progress bar and message again.
        If Verbindung_pruefen(strServer, gProvider) = False Then
            MsgBox("Der ausgewählte Server oder die Datenbank existiert nicht" + vbNewLine + "oder ist nicht erreichbar." + vbNewLine + "Bitte korrigieren Sie Ihre Eingabe.")
            MeineServer.Focus()
            Eingabepruefung = False
            Meldung.Visible = False
            Fortschritt.Visible = False
            Exit Function
        End If

    End Function

    Private Sub Exportauswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exportauswahl.Click
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Exportpfad.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hides the progress controls until an install starts, fills the five selectable server
    ''' versions and defaults the install path to the ProgramFiles folder.
    ''' </summary>
    Private Sub KPPAT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Fortschritt.Visible = False
        Meldung.Visible = False

        ServerVersion.Items.Add("SQL Server 2008")

        ServerVersion.Items.Add("SQL Server 2008 R2")

        ServerVersion.Items.Add("SQL Server 2012")

        ServerVersion.Items.Add("SQL Server 2016")

        ServerVersion.Items.Add("SQL Server 2017")


        Installationspfad.Text = System.Environment.GetEnvironmentVariable("ProgramFiles")
        Me.Text = "Installationsassistent KPP Auswahltool SQL 7.91 (Netzwerkinstallation Client)"
        Ueberschrift.Text = "Bitte geben Sie die Informationen ein, die zum Eintragen der Serververbindung in das Frontend notwendig sind." + vbNewLine + "Datenbankname, Benutzer und Passwort sind seit Version 6.0 frei wählbar."
        IniUeberschrift.Text = "Wenn Sie diese Option aktivieren, wird eine Datei mit dem Namen KPPAT.ini erstellt, die unter anderem die Verbindungsparameter für die Anwendung in verschlüsselter Form enthält. Nähere Infos entnehmen Sie bitte der Installationsanleitung."
        Serversuche.Text = "Bitte geben Sie den Servernamen ein oder lassen Sie nach Datenbanken mit den oben angegebenen " + vbNewLine + "Eigenschaften suchen"
    End Sub

    ''' <summary>
    ''' Searches for reachable servers that have a database matching the entered name and
    ''' credentials. The same three fields must be filled first, because they are copied into the
    ''' shared globals.
    ''' </summary>
    Private Sub Server_suchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Server_suchen.Click
        If DBName.Text = "" Then
            MsgBox("Bitte geben Sie den gewünschten Namen für die Datenbank des Auswahltools an.")
            DBName.Focus()
            Exit Sub
        End If

        If DBBenutzer.Text = "" Then
            MsgBox("Bitte geben Sie den gewünschten Namen für den SQL-Benutzer an.")
            DBBenutzer.Focus()
            Exit Sub
        End If

        If DBPasswort.Text = "" Then
            MsgBox("Bitte geben Sie das gewünschte Passwort für den SQL-Benutzer an.")
            DBPasswort.Focus()
            Exit Sub
        End If

        gSQLDBNAme = DBName.Text
        gSQLPasswort = DBPasswort.Text
        gSQLUser = DBBenutzer.Text

        Cursor = Cursors.WaitCursor
        ' An empty string from Server_Vorhanden means no server was found. The wait cursor is
        ' reset on both paths.
        If Server_Vorhanden() = "" Then
            MsgBox("Es wurde keine KPPAT-Datenbank auf erreichbaren SQL Servern gefunden. " + vbNewLine + "Bitte stellen Sie sicher, dass die Installation der KPPAT-Datenbank-Komponente erfolgreich durchgeführt wurde." + vbNewLine + vbNewLine + "Sollte dies sichergestellt sein und die Datenbank wurde dennoch nicht gefunden, so kann das daran liegen, " + vbNewLine + "dass zur Verbindung auf den entsprechenden Server zusätzlich zu Servername und Instanzname eine Portangabe notwendig ist." + vbNewLine + "Für diesen Fall können Sie später den kompletten Verbindungsstring auch manuell angeben.")
            Cursor = Cursors.Default
            Exit Sub
        End If
        Cursor = Cursors.Default

        ' A single result is selected automatically, which raises SelectedIndexChanged and
        ' proposes a version. With several results, the list is dropped down so the user can pick
        ' one.
        If MeineServer.Items.Count = 1 Then
            MeineServer.SelectedItem = MeineServer.Items.Item(0)
        Else
            MeineServer.Focus()
            MeineServer.DroppedDown = True
        End If
    End Sub


    ''' <summary>
    ''' Keeps LocalServerVersions at the same index as MeineServer, so both lists must hold their
    ''' entries in the same order.
    ''' </summary>
    Private Sub MeineServer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeineServer.SelectedIndexChanged

        ' Die lokalen Versionsnummern anpassen
        LocalServerVersions.SelectedIndex = MeineServer.SelectedIndex

        SQLVersion_vorschlagen(LocalServerVersions, MeineServer, ServerVersion)

    End Sub

    ''' <summary>
    ''' The same FolderBrowserDialog1 instance serves all three folder pickers.
    ''' </summary>
    Private Sub IniAuswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IniAuswahl.Click


        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            IniPfad.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
End Class
