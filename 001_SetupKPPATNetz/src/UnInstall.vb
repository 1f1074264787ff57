''' <summary>
''' This form gathers the database name, user and password given at installation, plus the server
''' address, SQL Server version and login, and then starts the removal of the KPPAT database.
''' Loading fills the version list and writes a start entry to the gLogW log. The user types a
''' server or lets Suche search for one, and leaving or choosing a server enables the login controls
''' and suggests a version. UnInstallDB checks all inputs and the installed native client, builds
''' the server string, calls Deinstallation and closes. Both buttons first copy the three database
''' fields into the shared gSQLDBNAme, gSQLUser and gSQLPasswort.
''' </summary>
Public Class UnInstall

    Private Sub Uninstall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ueberschrift.Text = "Bitte geben Sie an, welchen Namen, welchen Benutzer und welches Passwort Sie bei der Installation" + vbCrLf + "für die Datenbank der Anwendung KPPAT verwendet haben."
        Serversuche.Text = "Bitte geben Sie den Servernamen ein oder lassen Sie nach Datenbanken mit den oben angegebenen " + vbCrLf + "Eigenschaften suchen"
        gLogW.WriteLine("[" & Date.Now.ToString & "] Starte Deinstallation...")
        Meldung.Visible = False
        Fortschritt.Visible = False

        ' The form stays disabled while the version list fills, and Show plus DoEvents draw it
        ' before input is allowed again.
        Me.Enabled = False
        ServerVersion.Items.Add("SQL Server 2008")
        ServerVersion.Items.Add("SQL Server 2008 R2")
        ServerVersion.Items.Add("SQL Server 2012")
        ServerVersion.Items.Add("SQL Server 2016")
        ServerVersion.Items.Add("SQL Server 2017")

        Me.Show()
        Application.DoEvents()
        Me.Enabled = True
    End Sub

    Private Sub UnInstallDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnInstallDB.Click

        Dim servername As String

        ' The three database fields go into the globals before the login and version checks, so an
        ' abort further down still leaves them set.
        If Eingabe_ok() = False Then
            Exit Sub
        End If
        gSQLDBNAme = DBName.Text
        gSQLUser = DBBenutzer.Text
        gSQLPasswort = DBPasswort.Text

        ' With integrated security ticked, the SQL user and password boxes are not required.
        If chkIntSec.Checked = False Then
            If txtUserID.Text = "" Then
                MsgBox("Bitte geben Sie den SQL-Benutzer an.")
                txtUserID.Focus()
                Exit Sub
            End If
            If txtPwd.Text = "" Then
                MsgBox("Bitte geben Sie das Passwort an.")
                txtPwd.Focus()
                Exit Sub
            End If
        End If
        If ServerVersion.SelectedItem Is Nothing OrElse ServerVersion.SelectedItem.ToString() = "" Then
            MsgBox("Bitte geben Sie die Version des SQL Servers an, auf dem sich die KPPAT-Datenbank befindet.")
            ServerVersion.Focus()
            Exit Sub
        End If
        ' The selected server version is passed on so the native client check can judge the
        ' installed client against it, and the log records why nothing was removed.
        If Not KorrekterNativeClientInstalliert(ServerVersion) Then
            MsgBox("Für die ausgewählte Serverversion wurde noch kein passender Native Client installiert. Bitte installieren Sie zunächst die korrekte Version.")
            gLogW.WriteLine("[" & Date.Now.ToString & "] Kein passender Native Client installiert, keine Deinstallation möglich.")
            Exit Sub
        End If

        Fortschritt.Minimum = 0
        Fortschritt.Maximum = 100
        Fortschritt.Visible = True
        Meldung.Visible = True

        ' A port, if given, is appended after a comma. For example, server "SRV1" and port "1433"
        ' give "SRV1,1433".
        If Portnummer.Text = "" Then
            servername = MeineServer.Text
        Else
            servername = MeineServer.Text + "," + Portnummer.Text
        End If

        Deinstallation(servername, txtUserID.Text, txtPwd.Text)

        ' After this form closes, the uninstall button on the Setup form is disabled and its
        ' cancel button now reads "Fertig!", so the removal cannot be started a second time from
        ' there.
        Me.Close()
        Setup.Deinstallieren.Enabled = False
        Setup.Abbrechen.Text = "Fertig!"

    End Sub

    ''' <summary>
    ''' Integrated security needs no SQL login, so both login boxes are locked while the box is
    ''' ticked.
    ''' </summary>
    Private Sub chkIntSec_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIntSec.CheckedChanged
        If chkIntSec.Checked = True Then
            txtPwd.Enabled = False
            txtUserID.Enabled = False
        Else
            txtPwd.Enabled = True
            txtUserID.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Leaving the server box and picking an entry both refresh the controls and the version
    ''' suggestion.
    ''' </summary>
    Private Sub MeineServer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeineServer.Leave
        Felder_oeffnen()
        SQLVersion_vorschlagen(LocalServerVersions, MeineServer, ServerVersion)
    End Sub

    ''' <summary>
    ''' Login controls and the uninstall button are usable only while a server name is present.
    ''' </summary>
    Sub Felder_oeffnen()
        If MeineServer.Text <> "" Then
            txtUserID.Enabled = True
            txtPwd.Enabled = True
            chkIntSec.Enabled = True
            UnInstallDB.Enabled = True

        Else
            txtUserID.Enabled = False
            txtPwd.Enabled = False
            chkIntSec.Enabled = False
            UnInstallDB.Enabled = False
        End If
    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        ' Errors here, for example from writing the log, are ignored so the form still closes.
        On Error Resume Next
        gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT-Deinstallation abgebrochen.")
        Me.Close()
    End Sub

    Private Sub MeineServer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MeineServer.SelectedIndexChanged
        Felder_oeffnen()
        SQLVersion_vorschlagen(LocalServerVersions, MeineServer, ServerVersion)
    End Sub

    Private Sub Suche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Suche.Click
        If Eingabe_ok() = False Then
            Exit Sub
        End If
        gSQLDBNAme = DBName.Text
        gSQLUser = DBBenutzer.Text
        gSQLPasswort = DBPasswort.Text
        ' The server list is emptied before the search, so only servers found in this run remain.
        MeineServer.Items.Clear()

        FindSQLserversmitKPP()
        ' Exactly one hit is selected automatically, along with the first entry of
        ' LocalServerVersions. With no hit or several hits, the login controls stay locked until a
        ' server is chosen by hand.
        If MeineServer.Items.Count = 1 Then

            MeineServer.SelectedItem = MeineServer.Items(0)
            LocalServerVersions.SelectedItem = LocalServerVersions.Items(0)
            txtUserID.Enabled = True
            txtPwd.Enabled = True
            chkIntSec.Enabled = True
            UnInstallDB.Enabled = True
            SQLVersion_vorschlagen(LocalServerVersions, MeineServer, ServerVersion)
        Else
            txtUserID.Enabled = False
            txtPwd.Enabled = False
            chkIntSec.Enabled = False
            UnInstallDB.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Each failed check shows a message, focuses the empty field and leaves the function, which
    ''' then returns the Boolean default False. Only all three fields filled yields True.
    ''' </summary>
    Private Function Eingabe_ok() As Boolean
        If DBName.Text = "" Then
            MsgBox("Bitte geben Sie den gewünschten Namen für die Datenbank des Auswahltools an.")
            DBName.Focus()
            Exit Function
        End If
        If DBBenutzer.Text = "" Then
            MsgBox("Bitte geben Sie den gewünschten Namen für den SQL-Benutzer an.")
            DBBenutzer.Focus()
            Exit Function
        End If
        If DBPasswort.Text = "" Then
            MsgBox("Bitte geben Sie das gewünschte Passwort für den SQL-Benutzer an.")
            DBPasswort.Focus()
            Exit Function
        End If
        Return True
    End Function

End Class
