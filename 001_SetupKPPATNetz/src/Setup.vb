''' <summary>
''' A Windows Forms setup window for the network database installation. On load it sets its texts,
''' records its own folder, calls KPPFunktionen.LogDatei_Bereitstellen and then System_pruefen; the
''' button handlers then write to the shared log writer KPPFunktionen.gLogW. The buttons open the
''' SQLAnbindung or UnInstall forms, or run the Native Client MSI matching the system. Cancel closes
''' the log, offers to show it in Notepad and closes the window.
''' </summary>
Public Class Setup
    ''' <summary>
    ''' Ends with a backslash so package subpaths can be appended directly, e.g. C:\Setup\ plus
    ''' SQLNativeClient11\NC64\sqlncli.msi.
    ''' </summary>
    Dim strSetupPfad As String


    Private Sub Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Willkommen.Text = "Willkommen bei der Installation des KPP Auswahltools Version 7.91 (Netzwerkinstallation Datenbank)"
        Text = "Setup KPP AT 7.91 (Netzwerkinstallation Datenbank) - Setupversion 7.91 vom 12.12.2019"
        ' The Native Client packages lie in the setup's own folder.
        strSetupPfad = New System.IO.FileInfo(Application.ExecutablePath).DirectoryName & "\"
        KPPFunktionen.LogDatei_Bereitstellen()
        KPPFunktionen.System_pruefen()

    End Sub

    Private Sub Abbrechen_Click(sender As Object, e As EventArgs) Handles Abbrechen.Click
        ' Errors from closing the log are ignored, so the prompt and the form close still run.
        On Error Resume Next


        KPPFunktionen.gLogW.Close()
        KPPFunktionen.gLogFS.Close()

        If MsgBox("Installationsprotokoll ansehen?", vbYesNo, "KPPAT Installation") = vbYes Then
            ' The log path is wrapped in double quotes so paths containing spaces reach Notepad as
            ' one argument.
            Shell("notepad.exe " & Chr(34) & KPPFunktionen.gLogdatei & Chr(34), AppWinStyle.MaximizedFocus)
        End If


        Me.Close()
    End Sub

    Private Sub KPPDB_Click(sender As Object, e As EventArgs) Handles KPPDB.Click
        KPPFunktionen.gLogW.WriteLine(vbCrLf & "[" & Date.Now.ToString & "] KPPAT-Backendinstallation...")
        SQLAnbindung.Show()
    End Sub


    Private Sub Deinstallieren_Click(sender As Object, e As EventArgs) Handles Deinstallieren.Click

        UnInstall.Show()

    End Sub

    Private Sub NativeClient11_Click(sender As Object, e As EventArgs) Handles NativeClient11.Click
        Dim strBit As String

        KPPFunktionen.gLogW.WriteLine("[" & Date.Now.ToString & "] Installation SQL Server Native Client für SQL Server 2012 oder höher...")
        ' Only the return value "Wow6432Node\" selects the 64-bit package; any other value
        ' installs the 32-bit one.
        If KPPFunktionen.GetOS() = "Wow6432Node\" Then
            strBit = "64 Bit"
            ' Wait is True, so the handler blocks until msiexec exits and the check below sees
            ' this installation's result.
            Shell("Msiexec.exe /i " & Chr(34) & strSetupPfad & "SQLNativeClient11\NC64\sqlncli.msi" & Chr(34), vbNormalFocus, True)
        Else
            strBit = "32 Bit"
            Shell("Msiexec.exe /i " & Chr(34) & strSetupPfad & "SQLNativeClient11\NC32\sqlncli.msi" & Chr(34), vbNormalFocus, True)

        End If

        ' On failure the button stays enabled so the installation can be retried; on success it is
        ' disabled.
        If KPPFunktionen.NativeClient11NichtInstalliert Then
            NativeClient11.Enabled = True
            KPPFunktionen.gLogW.WriteLine("[" & Date.Now.ToString & "] Installation SQL Server Native Client für SQL Server 2012 oder höher " & strBit & " fehlgeschlagen")
        Else
            NativeClient11.Enabled = False
            KPPFunktionen.gLogW.WriteLine("[" & Date.Now.ToString & "] Installation SQL Server Native Client für SQL Server 2012 oder höher " & strBit & " abgeschlossen.")
        End If

    End Sub
End Class
