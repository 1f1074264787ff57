''' <summary>
''' Collects the new database name, login and password, the target server with an optional port, the
''' admin credentials and the SQL Server version, then runs Installation. InstallDB_Click checks the
''' inputs in a fixed order and stores the three database values in the module's globals. It then
''' has KorrekterNativeClientInstalliert pick the provider, and only after that shows the progress
''' controls and calls Installation, which reports its own outcome.
''' </summary>
Public Class SQLAnbindung

    Private Sub SQLAnbindung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ueberschrift.Text = "Bitte geben Sie an, welchen Namen, welchen Benutzer und welches Passwort Sie" + vbCrLf + "für die Datenbank der Anwendung KPPAT verwenden möchten."
        Meldung.Visible = False
        Fortschritt.Visible = False

        ' SQLVersion_vorschlagen selects these items by their index, so their order matters.
        ServerVersion.Items.Add("SQL Server 2008")
        ServerVersion.Items.Add("SQL Server 2008 R2")
        ServerVersion.Items.Add("SQL Server 2012")
        ServerVersion.Items.Add("SQL Server 2016")
        ServerVersion.Items.Add("SQL Server 2017")
    End Sub

    Private Sub InstallDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallDB.Click

        Dim servername As String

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
        ' Set before the server checks below, so the globals hold these values even when a later
        ' check returns early.
        gSQLDBNAme = DBName.Text
        gSQLUser = DBBenutzer.Text
        gSQLPasswort = DBPasswort.Text

        If MeineServer.Text = "" Then
            MsgBox("Bitte geben Sie den Servernamen an.")
            MeineServer.Focus()
            Exit Sub
        End If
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
        ' Needed because KorrekterNativeClientInstalliert calls SelectedItem.ToString without
        ' testing for Nothing.
        If ServerVersion.SelectedItem Is Nothing OrElse ServerVersion.SelectedItem.ToString() = "" Then
            MsgBox("Bitte geben Sie die Version des SQL Servers an, auf dem die KPPAT-Datenbank angelegt werden soll.")
            ServerVersion.Focus()
            Exit Sub
        End If
        If Not KorrekterNativeClientInstalliert(ServerVersion) Then
            MsgBox("Für die ausgewählte Serverversion wurde noch kein passender Native Client installiert. Bitte installieren Sie zunächst die korrekte Version.")
            gLogW.WriteLine("[" & Date.Now.ToString & "] Kein passender Native Client installiert, keine Installation möglich.")
            Exit Sub
        End If

        ' Matches the values 10 to 100 that Installation passes through MeldungAnzeigen.
        Fortschritt.Minimum = 0
        Fortschritt.Maximum = 100
        Fortschritt.Visible = True
        Meldung.Visible = True

        If Portnummer.Text = "" Then
            servername = MeineServer.Text
        Else
            ' The port follows a comma, e.g. SRV\INST and 1433 give SRV\INST,1433.
            servername = MeineServer.Text + "," + Portnummer.Text
        End If

        ' With chkIntSec checked, AdminVerbindung ignores the user and password passed here.
        Installation(servername, txtUserID.Text, txtPwd.Text)

        ' Closes and disables KPPDB whatever the outcome, since Installation has already shown its
        ' message.
        Me.Close()
        Setup.KPPDB.Enabled = False
        Setup.Abbrechen.Text = "Fertig!"

    End Sub

    Private Sub chkIntSec_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIntSec.CheckedChanged
        txtPwd.Enabled = Not chkIntSec.Checked
        txtUserID.Enabled = Not chkIntSec.Checked
    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        ' The form still closes if writing the log fails.
        On Error Resume Next
        gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT-Backendinstallation abgebrochen.")
        Me.Close()
    End Sub

End Class
