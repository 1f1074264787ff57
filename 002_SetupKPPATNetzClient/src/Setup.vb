''' <summary>
''' A setup form whose buttons drive a client installation. Setup_Load sets the captions, stores the
''' executable's folder, and hands the log and system checks to KPPFunktionen. The Native Client
''' button picks a 32- or 64-bit MSI package from that folder, waits for msiexec to finish, then
''' re-checks the install to set its own enabled state and log the outcome. Load must run before
''' that button, because the package path is built there.
''' </summary>
Public Class Setup
    ''' <summary>
    ''' Ends with a backslash, so package subpaths are appended directly.
    ''' </summary>
    Dim strSetupPfad As String


    Private Sub KPPAT_Installation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KPPAT_Installation.Click
        KPPAT.Show()

    End Sub


    Private Sub AccessRuntime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccessRuntime.Click
        MsgBox("Die Access-Runtime-Umgebung steht kostenlos im Microsoft-Download-Bereich zur Verfügung.")

    End Sub

    Private Sub Setup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        KPPAT_Installation.Text = "&KPP Auswahltool Version 7.91"
        Willkommen.Text = "Willkommen bei der Installation des KPP Auswahltools Version 7.91 (Netzwerkinstallation Client)"
        Me.Text = "Setup KPP AT 7.91 (Netzwerkinstallation Client) - Setupversion 7.91 vom 12.12.2019"
        ' The Native Client packages lie in the setup's own folder.
        strSetupPfad = New System.IO.FileInfo(Application.ExecutablePath).DirectoryName & "\"
        KPPFunktionen.LogDatei_Bereitstellen()
        KPPFunktionen.System_pruefen()

    End Sub

    Private Sub Abbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbrechen.Click
        ' Any error while closing the log objects is skipped, so the prompt and Me.Close still
        ' run.
        On Error Resume Next

        KPPFunktionen.gLogW.Close()
        KPPFunktionen.gLogFS.Close()

        If MsgBox("Installationsprotokoll ansehen?", MsgBoxStyle.YesNo, "KPPAT Installation") = MsgBoxResult.Yes Then

            Call Shell("notepad.exe " & KPPFunktionen.gLogdatei, AppWinStyle.MaximizedFocus)

        End If

        Me.Close()

    End Sub

    Private Sub NativeClient11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NativeClient11.Click
        Dim strBit As String

        KPPFunktionen.gLogW.WriteLine("[" & Date.Now.ToString & "] Installation SQL Server Native Client für SQL Server 2012 oder höher...")


        ' A "Wow6432Node\" result from GetOS is taken as a 64-bit system; any other value selects
        ' the NC32 package.
        If KPPFunktionen.GetOS = "Wow6432Node\" Then
            strBit = "64 Bit"
            ' Wait=True blocks until msiexec exits, so the check below sees the finished
            ' installation.
            Call Shell("Msiexec.exe /i """ & strSetupPfad & "SQLNativeClient11\NC64\sqlncli.msi""", vbNormalFocus, True)
        Else
            strBit = "32 Bit"
            Call Shell("Msiexec.exe /i """ & strSetupPfad & "SQLNativeClient11\NC32\sqlncli.msi""", vbNormalFocus, True)
        End If

        ' After a failure the button stays enabled so the user can retry; after success it is
        ' disabled.
        If KPPFunktionen.NativeClient11NichtInstalliert Then
            NativeClient11.Enabled = True
            KPPFunktionen.gLogW.WriteLine("[" & Date.Now.ToString & "] Installation SQL Server Native Client für SQL Server 2012 oder höher " & strBit & " fehlgeschlagen")

        Else
            NativeClient11.Enabled = False
            KPPFunktionen.gLogW.WriteLine("[" & Date.Now.ToString & "] Installation SQL Server Native Client für SQL Server 2012 oder höher " & strBit & " abgeschlossen.")

        End If


    End Sub


    Private Sub Deinstallieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Deinstallieren.Click
        KPPFunktionen.Deinstallation()
    End Sub
End Class
