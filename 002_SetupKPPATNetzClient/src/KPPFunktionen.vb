''' <summary>
''' Shared helpers for a client setup that prepares a workstation to use an Access frontend against
''' a SQL Server database. LogDatei_Bereitstellen must run first, because nearly every routine
''' writes to gLogW and counts failures in gFehler. The checks find the Access executable and the
''' SQL Server Native Client versions, then enumerate servers on the network and keep those that
''' accept the configured SQL login. The selected server and the provider names chosen in
''' KorrekterNativeClientInstalliert are written into KPPAT.INI files. Shortcut paths and the
''' install folder are recorded under gKeyPathAT in HKLM, and Deinstallation reads them back to
''' remove everything.
''' </summary>
Module KPPFunktionen

#Region "Globale Variablen"

    ''' <summary>
    ''' gAlleServer is rebuilt by Server_Vorhanden as a list of reachable servers, each entry
    ''' preceded by a line break.
    ''' </summary>
    Public gAlleServer, gUpdatepfad As String
    ''' <summary>
    ''' Running error count, incremented by most routines when a step fails and reset to zero only
    ''' by Deinstallation.
    ''' </summary>
    Public gFehler As Integer
    ''' <summary>
    ''' Set together by KorrekterNativeClientInstalliert, then used by Verbindung_anlegen to build
    ''' the OLEDB and ODBC connection strings written to the INI files.
    ''' </summary>
    Public gProvider, gProviderODBC As String
    Public gLogdatei As String
    ''' <summary>
    ''' Full path to MSACCESS.EXE found by GetMSAccessInformation, and the shortcut target in
    ''' VerknuepfungenAnlegen; it stays empty if no Access version was found.
    ''' </summary>
    Public gAccesspfad As String
    ''' <summary>
    ''' Both are opened by LogDatei_Bereitstellen; every log call in this module fails if they have
    ''' not been created yet.
    ''' </summary>
    Public gLogFS As System.IO.FileStream
    Public gLogW As System.IO.StreamWriter
    ''' <summary>
    ''' The login used by KPPVorhanden, Verbindung_pruefen and Verbindung_anlegen, so it must be
    ''' filled before servers are enumerated or connections are tested.
    ''' </summary>
    Public gSQLUser As String  ' für Verbindung und Anlegen der DB
    Public gSQLDBNAme As String  ' für Verbindung und Anlegen der DB
    Public gSQLPasswort As String  ' für Verbindung und Anlegen der DB

#End Region

#Region "Globale Konstanten"

    Public Const gVersion As String = "7.91"
    Public Const gVersionFuerUpdate As String = "791"
    Public Const gInstallationsOrdner As String = "\KPPAT791\"
    Public Const gProgrammkuerzel As String = "KPPAT"
    Public Const gBAKDateiname As String = "SQLDB\KPPATLeer791.bak"
    Public Const gSetupversion As String = " - Setupversion 7.91 vom 12.12.2019"
    Public Const gInstArt As String = "(Netzwerkinstallation Client)"
    ''' <summary>
    ''' HKLM key holding InstallLocation and the DesktopLink/StartmenuLink values that
    ''' Deinstallation reads back before deleting the whole key.
    ''' </summary>
    Public Const gKeyPathAT As String = "SOFTWARE\LORDAVEX\KPPATSQL"
    Public Const gProgrammordner As String = "KPPATSQL\"
    Public Const gLinkName As String = "KPP Auswahltool SQL"
    ''' <summary>
    ''' Root key handle passed to the WMI StdRegProv call in VerknuepfungenAnlegen, which identifies
    ''' hives by this number rather than by a RegistryKey object.
    ''' </summary>
    Public Const HKEY_LOCAL_MACHINE As Int32 = &H80000002

#End Region

    ''' <summary>
    ''' Returns a status message that callers test for the word "Fehler", and sets gAccesspfad as a
    ''' side effect.
    ''' </summary>
    Public Function GetMSAccessInformation() As String

        Dim mText As String
        Dim sRknoten() As String

        ' Candidate Office versions are probed newest first, so when several are installed, 16.0
        ' wins over 15.0 and 14.0.
        sRknoten = New String(5) {}
        sRknoten(0) = "16.0"
        sRknoten(1) = "15.0"
        sRknoten(2) = "14.0"

        gLogW.WriteLine("[" & Date.Now.ToString & "] Suche installierte Access Version")

        Dim RegPfadString As String

        mText = ""

        For i As Integer = 0 To 2
            RegPfadString = "SOFTWARE\Microsoft\Office\" & sRknoten(i) & "\Access\InstallRoot"
            Using MSAccessInstallationspfad As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPfadString)
                If (MSAccessInstallationspfad IsNot Nothing) Then
                    ' The registry Path value is concatenated directly with the file name, so the
                    ' stored path is expected to end with a backslash.
                    gAccesspfad = CStr(MSAccessInstallationspfad.GetValue("Path")) & "MSACCESS.EXE"
                    mText = "MS Access Version " & sRknoten(i) & " gefunden"
                    Exit For
                End If
            End Using
        Next

        ' Reaching this point with an empty message means none of the three keys opened;
        ' gAccesspfad keeps whatever value it had before.
        If mText = "" Then
            mText = "Fehler: Keine passende MS Access Version gefunden" : gFehler += 1
        End If

        gLogW.WriteLine("[" & Date.Now.ToString & "] " & mText & " Installationspfad: " & gAccesspfad)
        GetMSAccessInformation = mText

    End Function

    ''' <summary>
    ''' Detects the client only by whether the Currentversion subkey exists; no version number is
    ''' read from it.
    ''' </summary>
    Public Function NativeClient10NichtInstalliert() As Boolean

        Dim RegPfadString As String

        RegPfadString = "SOFTWARE\Microsoft\Microsoft SQL Server Native Client 10.0\Currentversion"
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

    ''' <summary>
    ''' Same presence check as the 10.0 variant, against the Native Client 11.0 key.
    ''' </summary>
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
    ''' pLocalServerVersions is filled in parallel with pMeineServer by Server_Vorhanden, so copying
    ''' the index picks the version string belonging to the chosen server.
    ''' </summary>
    Public Sub SQLVersion_vorschlagen(pLocalServerVersions As ComboBox, pMeineServer As ComboBox, pServerVersion As ComboBox)

        pLocalServerVersions.SelectedIndex = pMeineServer.SelectedIndex

        ' The first matching fragment wins, checked in the order shown. For example,
        ' "10.50.1600.1" fails the "10.0" test, matches "10.5" and selects index 1. An
        ' unrecognised version leaves pServerVersion unchanged.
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
    ''' Precondition: pServerVersion has a selected item, since SelectedItem.ToString is called
    ''' unguarded. The comparisons are exact, so the combo texts must match these strings literally.
    ''' Any other entry returns True and leaves gProvider and gProviderODBC untouched.
    ''' </summary>
    Public Function KorrekterNativeClientInstalliert(pServerVersion As ComboBox) As Boolean

        KorrekterNativeClientInstalliert = True

        gLogW.WriteLine("[" & Date.Now.ToString & "] Prüfe Verwendung von Native Client Version...")

        If pServerVersion.SelectedItem.ToString = "SQL Server 2008" Or pServerVersion.SelectedItem.ToString = "SQL Server 2008 R2" Then
            If NativeClient10NichtInstalliert() = True Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Native Client für SQL Server 2008 soll verwendet werden und ist nicht installiert.")
                KorrekterNativeClientInstalliert = False
                ' Exit Function is safe here because the 2008 names cannot also match the
                ' 2012-and-later branch below.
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
    ''' Picks the OLEDB provider name for one enumerated server. It returns an empty string when the
    ''' version matches neither branch or when the needed client is missing, and callers then pass
    ''' that empty provider on unchanged.
    ''' </summary>
    Public Function Provider_Bestimmen(pVersion As String) As String

        Provider_Bestimmen = ""

        ' The 11/13/14 test comes first, and an unknown version also takes this branch. So
        ' "11.0.2100.60" gives SQLNCLI11, and only strings without those fragments that contain
        ' "10" reach the 10.0 branch.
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
    ''' Must run before any other routine here, because they all write to gLogW.
    ''' </summary>
    Public Sub LogDatei_Bereitstellen()

        Dim mDatum As String

        ' The parts are not zero-padded. For example, 5 March 2020 at 09:07:03 gives "532020_973",
        ' so the file name carries no fixed-width timestamp.
        mDatum = CStr(Date.Today.Day) & CStr(Date.Today.Month) & CStr(Date.Today.Year) & "_" & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
        gLogdatei = Environment.GetEnvironmentVariable("Tmp") & "\KPPATInstallLog_" & mDatum & ".txt"
        ' FileMode.Create overwrites an existing file with the same name. AutoFlush below makes
        ' each line reach the disk immediately, so the log survives an abrupt end of the setup.
        gLogFS = New System.IO.FileStream(gLogdatei, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        gLogW = New System.IO.StreamWriter(gLogFS)
        gLogW.AutoFlush = True
        gLogW.WriteLine("Installationsprotokoll KPPAT 7.91 (Netzwerkinstallation Client) Installationsstart: " & Date.Now)

    End Sub

    ''' <summary>
    ''' Writes level=1 under the Office 11.0 Access Security key, creating the key first if it is
    ''' absent. Writing to HKLM needs administrative rights.
    ''' </summary>
    Public Sub Runtime_Regkey()

        ' With Resume Next, a failure in any step lets the rest continue, and the single Err test
        ' at the end reports it. This routine logs the failure but does not increment gFehler.
        On Error Resume Next

        gLogW.WriteLine("[" & Date.Now.ToString & "] Sicherheitsabfrage für Access ausschalten... ")

        If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Office\11.0\Access\Security") IsNot Nothing Then
            Dim MySubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Office\11.0\Access\Security", True)
            MySubKey.SetValue("level", 1)
            MySubKey.Close()
        Else
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Office\11.0\Access\Security")
            Dim MySubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Office\11.0\Access\Security", True)
            MySubKey.SetValue("level", 1)
            MySubKey.Close()
        End If

        If Err.Number <> 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Sicherheitsabfrage für Access ausschalten fehlgeschlagen. Fehler: " & Err.Number & " " & Err.Description)
            Err.Clear()
            Exit Sub
        End If

        gLogW.WriteLine("[" & Date.Now.ToString & "] Sicherheitsabfrage für Access ausgeschaltet.")

    End Sub

    ''' <summary>
    ''' Returns the registry node segment "Wow6432Node\" when a SysWOW64 folder exists on C:,
    ''' otherwise an empty string, so callers can splice it into a registry path.
    ''' </summary>
    Public Function GetOS() As String

        Dim OsBegriff As String

        If System.IO.Directory.Exists("C:\WINDOWS\SysWOW64") Then
            OsBegriff = "Wow6432Node\"
        Else
            OsBegriff = ""
        End If

        GetOS = OsBegriff

    End Function

    ''' <summary>
    ''' Returns False both when the file is missing and when clearing the attribute fails; each case
    ''' adds one to gFehler.
    ''' </summary>
    Public Function RemoveWriteProtection(ByVal sFile As String) As Boolean

        RemoveWriteProtection = True
        gLogW.WriteLine("[" & Date.Now.ToString & "] Eventuellen Schreibschutz von Datei " & sFile & " entfernen.")

        If Not System.IO.File.Exists(sFile) Then
            RemoveWriteProtection = False
            gLogW.WriteLine("[" & Date.Now.ToString & "] Datei " & sFile & " existiert nicht")
            gFehler += 1
        Else
            Dim fi As New IO.FileInfo(sFile)
            Try
                If (fi.Attributes And IO.FileAttributes.ReadOnly) Then
                    gLogW.WriteLine("[" & Date.Now.ToString & "] Datei " & sFile & " ist schreibgeschützt...")
                    ' Xor flips the bit, which clears ReadOnly here because the test above proved
                    ' it is set; all other attributes are kept.
                    fi.Attributes = fi.Attributes Xor IO.FileAttributes.ReadOnly
                    gLogW.WriteLine("[" & Date.Now.ToString & "] Schreibschutz von Datei " & sFile & " entfernt.")
                Else
                    gLogW.WriteLine("[" & Date.Now.ToString & "] Datei " & sFile & " ist nicht schreibgeschützt.")
                End If
            Catch
                RemoveWriteProtection = False
                gLogW.WriteLine("[" & Date.Now.ToString & "] Schreibschutz von Datei " & sFile & " konnte nicht entfernt werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
            End Try
            fi = Nothing
        End If

    End Function

    ''' <summary>
    ''' Drives the progress bar and status text on the KPPAT form. pZahl must lie within the
    ''' progress bar's Minimum..Maximum range. DoEvents lets the form repaint during long
    ''' synchronous steps.
    ''' </summary>
    Public Sub MeldungAnzeigenKPPAT(ByVal pText As String, ByVal pZahl As Integer)

        KPPAT.Fortschritt.Value = pZahl
        KPPAT.Meldung.Text = pText
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' pWoher and pWohin are concatenated directly with pDatei, so both must end with a path
    ''' separator. An existing target file is overwritten.
    ''' </summary>
    Public Sub DateiKopieren(pWoher As String, pWohin As String, pDatei As String)

        On Error Resume Next

        Dim mNeueDatei, mWoher As String

        gLogW.WriteLine("[" & Date.Now.ToString & "] Kopiere Datei " & pWoher & pDatei & " nach " & pWohin & pDatei & "...")

        mNeueDatei = pWohin & pDatei
        mWoher = pWoher & pDatei

        IO.File.Copy(mWoher, mNeueDatei, True)

        If Err.Number <> 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Fehler beim Kopieren von Datei " & pDatei & " Fehler: " & Err.Number & " " & Err.Description)
            gFehler += 1
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Kopiere Datei " & pDatei & " abgeschlossen.")
        End If

        ' The write protection step runs even after a failed copy; if the target then does not
        ' exist, RemoveWriteProtection counts a second error.
        Err.Clear()
        RemoveWriteProtection(mNeueDatei)

    End Sub

    ''' <summary>
    ''' pPfad is expected to end with a backslash, which is cut off before the check. For example,
    ''' "C:\KPPAT\" becomes "C:\KPPAT". Nothing is logged when the folder already exists.
    ''' </summary>
    Public Sub PruefeOrdner(pPfad As String, pOrdnerArt As String)

        On Error Resume Next

        Dim mPfad As String

        mPfad = Left(pPfad, Len(pPfad) - 1)

        If Not IO.Directory.Exists(mPfad) Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT " & pOrdnerArt & " " & mPfad & " ist nicht vorhanden, Ordner wird angelegt...")
            IO.Directory.CreateDirectory(mPfad)
            If Err.Number <> 0 Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT " & pOrdnerArt & " " & mPfad & " konnte nicht angelegt werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
                Err.Clear()
            Else
                gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT " & pOrdnerArt & " " & mPfad & " wurde angelegt.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Grants Modify to the well-known Everyone group (WorldSid) on the folder. pPfad must end with
    ''' a separator, which is stripped as in PruefeOrdner.
    ''' </summary>
    Public Sub RechteVergebenOrdner(pPfad As String)

        Dim aSysId As Security.Principal.SecurityIdentifier
        Dim mOrdner As String

        aSysId = New Security.Principal.SecurityIdentifier(Security.Principal.WellKnownSidType.WorldSid, Nothing)
        mOrdner = Left(pPfad, Len(pPfad) - 1)

        ' This constructor sets no inheritance flags, so the rule applies to the folder itself and
        ' not to its child files and folders.
        Dim sec As New Security.AccessControl.FileSystemAccessRule(aSysId, Security.AccessControl.FileSystemRights.Modify, Security.AccessControl.AccessControlType.Allow)
        ' Only the Group section of the existing descriptor is loaded; the new allow rule is added
        ' to it, and SetAccessControl writes the access rules back.
        Dim DirSec As New Security.AccessControl.DirectorySecurity(mOrdner, Security.AccessControl.AccessControlSections.Group)
        DirSec.AddAccessRule(sec)
        IO.Directory.SetAccessControl(mOrdner, DirSec)

        If Err.Number <> 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT Auf " & mOrdner & " konnte kein Änderungsrecht gewährt werden. Fehler: " & Err.Number & " " & Err.Description)
            gFehler += 1
            Err.Clear()
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] KPPAT Auf " & mOrdner & " wurde das Änderungsrecht gewährt.")
        End If

    End Sub

    ''' <summary>
    ''' Any pWas other than "Desktop" creates the shortcut in the all-users start menu. The registry
    ''' value name becomes pWas &amp; "Link", so Deinstallation finds it only when pWas is "Desktop"
    ''' or "Startmenu".
    ''' </summary>
    Public Sub VerknuepfungenAnlegen(pDateipfad As String, pWas As String)

        Dim objWSH, oLink, objReg As Object
        Dim oSpecFolderPath As String

        On Error GoTo L0

        gLogW.WriteLine("[" & Date.Now.ToString & "] " & pWas & "-Verknüpfung anlegen...")
        ' The WMI StdRegProv object is used only for the final registry write; the shortcut itself
        ' comes from WScript.Shell.
        objReg = GetObject("winmgmts:{impersonationLevel=impersonate}!\\.\root\default:StdRegProv")
        objWSH = CreateObject("WScript.Shell")
        If pWas = "Desktop" Then
            oSpecFolderPath = objWSH.SpecialFolders("AllUsersDesktop").ToString
        Else
            oSpecFolderPath = objWSH.SpecialFolders("AllUsersStartmenu").ToString
        End If
        oLink = objWSH.CreateShortcut(oSpecFolderPath & "\KPP Auswahltool SQL.lnk")
        ' gAccesspfad must already be set by GetMSAccessInformation, because the shortcut starts
        ' Access and passes the frontend file as an argument.
        oLink.TargetPath = gAccesspfad
        ' The frontend path is wrapped in quotes (Chr(34)) so that folder names with spaces reach
        ' Access as one argument. pDateipfad must end with a separator.
        oLink.arguments = Chr(34) & pDateipfad & "KPPAT.accde" & Chr(34)
        ' In WScript.Shell shortcuts, WindowStyle 3 opens the window maximized.
        oLink.WindowStyle = 3
        oLink.IconLocation = pDateipfad & "KPPAT.ico"
        oLink.Description = gLinkName
        oLink.Save()
        objReg.SetStringValue(HKEY_LOCAL_MACHINE, gKeyPathAT, pWas & "Link", oSpecFolderPath & "\KPP Auswahltool SQL.lnk")
        gLogW.WriteLine("[" & Date.Now.ToString & "] " & pWas & "-Verknüpfung wurde angelegt.")
        Exit Sub

' Any failure after On Error GoTo lands here, so a partly created shortcut may exist without its
' registry entry.
L0:
        gLogW.WriteLine("[" & Date.Now.ToString & "] " & pWas & "-Verknüpfung konnte nicht angelegt werden, Fehler: " & Err.Number & " " & Err.Description)
        gFehler += 1

    End Sub

    ''' <summary>
    ''' Broadcasts for SQL Server instances and keeps only those where KPPVorhanden can log in with
    ''' gSQLUser/gSQLPasswort. The returned list is empty when none qualify.
    ''' </summary>
    Public Function Server_Vorhanden() As String

        Dim mServermitInstanz As String
        ' The enumerator table has ServerName, InstanceName, IsClustered and Version in columns 0
        ' to 3, which is what the indexes below read.
        Dim mDataTable As DataTable = Sql.SqlDataSourceEnumerator.Instance.GetDataSources
        Dim rowCurrent As DataRow
        Dim mVersion As String

        gAlleServer = ""
        ' Both combo boxes are cleared and filled in the same order so their indexes stay aligned,
        ' which SQLVersion_vorschlagen depends on.
        KPPAT.MeineServer.Items.Clear()
        KPPAT.LocalServerVersions.Items.Clear()

        For Each rowCurrent In mDataTable.Rows

            Err.Clear()

            ' A named instance becomes "HOST\INSTANCE"; a default instance reports an empty
            ' instance name and is addressed by host name only.
            If rowCurrent.Item(1).ToString <> "" Then
                mServermitInstanz = rowCurrent.Item(0).ToString & "\" & rowCurrent.Item(1).ToString
            Else
                mServermitInstanz = rowCurrent.Item(0).ToString
            End If

            mVersion = rowCurrent.Item(3).ToString
            ' An empty version is replaced by "Version unbekannt", which Provider_Bestimmen maps
            ' to the 11.0 client.
            If Len(mVersion) = 0 Then mVersion = "Version unbekannt"

            If KPPVorhanden(mServermitInstanz, Provider_Bestimmen(mVersion)) Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Server gefunden: " & mServermitInstanz)
                gLogW.WriteLine("[" & Date.Now.ToString & "] Version gefunden: " & mVersion)
                gAlleServer = gAlleServer & vbCrLf & mServermitInstanz
                KPPAT.MeineServer.Items.Add(mServermitInstanz)
                gLogW.WriteLine("[" & Date.Now.ToString & "] Server zu Auswahlliste hinzugefügt: " & mServermitInstanz)
                KPPAT.LocalServerVersions.Items.Add(mVersion)
                gLogW.WriteLine("[" & Date.Now.ToString & "] Version zu Auswahlliste hinzugefügt: " & mVersion)
            End If

        Next

        Server_Vorhanden = gAlleServer

        If Server_Vorhanden <> "" Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Erreichbare Microsoft SQL Server gefunden:" & gAlleServer)
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Keine erreichbaren Microsoft SQL Server gefunden")
        End If

    End Function

    ''' <summary>
    ''' A successful open with the configured login is taken as proof that the server is usable. No
    ''' database is named, and the 15-second timeouts bound the wait per unreachable server.
    ''' </summary>
    Public Function KPPVorhanden(pServermitPort As String, pProvider As String) As Boolean

        gLogW.WriteLine("[" & Date.Now.ToString & "] Suche SQL Server mit KPPAT...")

        Dim objconnect As New ADODB.Connection
        Dim mTestConstring As String

        On Error Resume Next

        mTestConstring = "Provider=" & pProvider & ";Password=" & gSQLPasswort & ";User ID=" & gSQLUser & ";Data Source=" & pServermitPort
        objconnect.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        objconnect.Mode = ADODB.ConnectModeEnum.adModeRead
        objconnect.ConnectionTimeout = 15
        objconnect.CommandTimeout = 15
        objconnect.Open(mTestConstring)

        ' Resume Next turns any open failure into a nonzero Err.Number, which is cleared here so
        ' the caller starts fresh. The Close call that follows may also raise an error, which is
        ' ignored.
        If Err.Number = 0 Then
            KPPVorhanden = True
        Else
            KPPVorhanden = False
        End If

        Err.Clear()
        objconnect.Close()
        objconnect = Nothing

        gLogW.WriteLine("[" & Date.Now.ToString & "] Suche SQL Server mit KPPAT abgeschlossen." & vbCrLf)

    End Function

    ''' <summary>
    ''' Returns the part after the first backslash. For example, "HOST\SQLEXPRESS" gives
    ''' "SQLEXPRESS", and a name without a backslash gives "MSSQLSERVER", the default instance name.
    ''' </summary>
    Public Function FindInstance(pServer As String) As String

        Dim mText As String
        Dim mInStr As Integer

        mInStr = InStr(1, pServer, "\", vbBinaryCompare)
        If mInStr <> 0 Then
            mText = Mid(pServer, mInStr + 1, Len(pServer) - 1)
        Else
            mText = "MSSQLSERVER"
        End If
        Return mText

    End Function

    ''' <summary>
    ''' Shows the Setup form disabled while checks run, then enables its buttons from the results.
    ''' AccessRuntime is enabled only when no Access was found, NativeClient11 only when that client
    ''' is missing, and Deinstallieren only when the install key exists.
    ''' </summary>
    Public Sub System_pruefen()

        Dim mPfad As String

        gLogW.WriteLine("[" & Date.Now.ToString & "] Systemprüfung...")

        Setup.Cursor = Cursors.WaitCursor
        Setup.Starttext.Text = "Systemkonfiguration wird überprüft, bitte warten...."
        Setup.Show()
        Application.DoEvents()

        Setup.Enabled = False
        mPfad = New System.IO.FileInfo(Application.ExecutablePath).DirectoryName & "\"
        If GetMSAccessInformation().Contains("Fehler") Then
            Setup.AccessRuntime.Enabled = True
            Setup.OfficePfad.Text = Setup.OfficePfad.Text & vbCrLf & vbCrLf & "Keine passende Access-Version gefunden, " & vbCrLf & "bitte installieren Sie die Runtime-Version."
        Else
            Setup.AccessRuntime.Enabled = False
        End If

        Setup.NativeClient11.Enabled = NativeClient11NichtInstalliert()
        Setup.Deinstallieren.Enabled = KPPAT_Regkey()

        Setup.Starttext.Text = "Hinweise zur Installation:"
        Setup.Cursor = Cursors.Default
        Setup.Enabled = True

        gLogW.WriteLine("[" & Date.Now.ToString & "] Systemprüfung abgeschlossen" & vbCrLf)

    End Sub

    ''' <summary>
    ''' Shifts each character code by position: odd positions (1-based) go down by one and even
    ''' positions go up by one. Codes are wrapped to stay within 1..255. For example, "ab" (97, 98)
    ''' becomes "`c" (96, 99).
    ''' </summary>
    Public Function fVS(ByVal strText As String) As String

        ' Text verschlüsseln (vorwärts)

        On Error Resume Next
        Dim strVerschToTwo As String
        Dim i, Asci, V As Integer

        fVS = ""
        i = 0
        For i = 1 To Len(strText)
            strVerschToTwo = Mid(strText, i, 1)
            Asci = Asc(strVerschToTwo)
            If i Mod 2 = 0 Then
                Asci = Asci + 1
            Else
                Asci = Asci - 1
            End If
            ' Wrapping subtracts or adds 255, not 256. So code 255 at an even position becomes 1,
            ' and code 1 at an odd position becomes 255.
            If Asci > 255 Then Asci = Asci - 255
            If Asci < 1 Then Asci = 255 + Asci
            fVS = fVS & Chr(Asci)
        Next i

    End Function


    ''' <summary>
    ''' Applies the opposite shift to fVS: odd positions up and even positions down. So fES(fVS(s))
    ''' returns s for characters with codes 1..255; for example, "`c" returns "ab".
    ''' </summary>
    Public Function fES(ByVal strText As String) As String

        On Error Resume Next
        Dim strVerschToTwo As String
        Dim i, Asci, V As Integer

        fES = ""
        i = 0
        For i = 1 To Len(strText)
            strVerschToTwo = Mid(strText, i, 1)
            Asci = Asc(strVerschToTwo)
            If i Mod 2 <> 0 Then
                Asci = Asci + 1
            Else
                Asci = Asci - 1
            End If
            If Asci > 255 Then Asci = Asci - 255
            If Asci < 1 Then Asci = 255 + Asci
            fES = fES & Chr(Asci)
        Next i

    End Function

    ''' <summary>
    ''' Unlike KPPVorhanden, this opens the configured database gSQLDBNAme in read-write mode. It
    ''' therefore also fails when the login works but the database is missing or not accessible.
    ''' </summary>
    Public Function Verbindung_pruefen(ByVal pServer As String, ByVal pProvider As String) As Boolean

        Dim mConStr As String

        On Error Resume Next
        Dim objConnectTest As New ADODB.Connection

        gLogW.WriteLine("[" & Date.Now.ToString & "] Testverbindung zum Server herstellen...")

        mConStr = "Provider=" & pProvider & ";Password=" & gSQLPasswort & ";Persist Security Info=True;User ID=" & gSQLUser & ";Initial Catalog=" & gSQLDBNAme & ";Data Source=" & pServer
        objConnectTest.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        objConnectTest.Mode = ADODB.ConnectModeEnum.adModeReadWrite
        objConnectTest.Open(mConStr)

        If Err.Number <> 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Verbindung zum Server fehlgeschlagen. Fehler: " & Err.Number & " " & Err.Description)
            ' The logged connection string has the password replaced by asterisks, by matching the
            ' exact ";Password=...;" fragment built above.
            gLogW.WriteLine("[" & Date.Now.ToString & "] Verbindungsfolge:" & mConStr.Replace(";Password=" & gSQLPasswort & ";", ";Password=*****;"))
            Verbindung_pruefen = False : gFehler += 1
            Err.Clear()
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Verbindung zum Server hergestellt.")
            Verbindung_pruefen = True
        End If

        objConnectTest.Close()
        objConnectTest = Nothing

    End Function

    ''' <summary>
    ''' Needs InstallLocation under gKeyPathAT, and gProvider/gProviderODBC from
    ''' KorrekterNativeClientInstalliert. When the install location is missing, the routine exits
    ''' without logging or counting an error.
    ''' </summary>
    Public Sub Verbindung_anlegen(ByVal pServer As String)

        Dim AccdeInstallPfad As String
        Dim mConStr As String
        Dim mConstrODBC, mPWVS As String
        Dim InstanzDB As String

        gLogW.WriteLine("[" & Date.Now.ToString & "] Lege Verbindung zum Server im Frontend an...")

        Dim MyKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gKeyPathAT)
        If MyKey IsNot Nothing Then
            AccdeInstallPfad = MyKey.GetValue("InstallLocation")
            MyKey.Close()
        Else
            AccdeInstallPfad = ""
        End If

        If AccdeInstallPfad <> "" Then
            If Right(AccdeInstallPfad, 1) <> "\" Then AccdeInstallPfad = AccdeInstallPfad & "\"
            ' Neither connection string carries the password; it is stored separately under
            ' SQLPW1, transformed by fVS and followed by seven "#" characters.
            mConStr = "Provider=" & gProvider & ";Persist Security Info=True;User ID=" & gSQLUser & ";Initial Catalog=" & gSQLDBNAme & ";Data Source=" & pServer
            mConstrODBC = "ODBC;DRIVER={" & gProviderODBC & "};SERVER=" & pServer & ";DATABASE=" & gSQLDBNAme & ";UID=" & gSQLUser & ";REGIONAL=NO"
            mPWVS = fVS(gSQLPasswort)
            InstanzDB = pServer
        Else
            Exit Sub
        End If

        gLogW.WriteLine("[" & Date.Now.ToString & "] Erstelle INI-Datei in Programmordner " & AccdeInstallPfad & "...")

        Try
            ' Each call passes section, key and value; the same ten entries are written here and,
            ' optionally, to the second file below.
            Dim objINI As New INIDatei(AccdeInstallPfad & "KPPAT.INI")
            objINI.WertSchreiben("Verbindungen", "DBName1", InstanzDB)
            objINI.WertSchreiben("Verbindungen", "VerbindungOLEDB1", mConStr)
            objINI.WertSchreiben("Verbindungen", "VerbindungODBC1", mConstrODBC)
            objINI.WertSchreiben("Verbindungen", "SQLDBName1", gSQLDBNAme)
            objINI.WertSchreiben("Verbindungen", "SQLServer1", pServer)
            objINI.WertSchreiben("Verbindungen", "SQLPW1", mPWVS & "#######")
            objINI.WertSchreiben("Verbindungen", "Freigegeben1", "wahr")
            objINI.WertSchreiben(gProgrammkuerzel, "Exportpfad", KPPAT.Exportpfad.Text)
            objINI.WertSchreiben(gProgrammkuerzel, "Zoomschriftgroesse", "10")
            objINI.WertSchreiben(gProgrammkuerzel, "SQLServer", InstanzDB)
            gLogW.WriteLine("[" & Date.Now.ToString & "] INI-Datei erstellt.")
        Catch ex As Exception
            gLogW.WriteLine("[" & Date.Now.ToString & "] INI-Datei in Programmordner konnte nicht erstellt werden. Fehler: " & Err.Number & " " & Err.Description)
            gFehler += 1
        End Try

        ' The optional second copy goes to the folder typed in IniPfad, whose text must end with a
        ' separator because the file name is appended directly.
        If KPPAT.IniDateiErstellen.Checked Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Erstelle INI-Datei in Ordner " & KPPAT.IniPfad.Text & "...")
            Try
                Dim objINI As New INIDatei(KPPAT.IniPfad.Text & "KPPAT.INI")
                objINI.WertSchreiben("Verbindungen", "DBName1", InstanzDB)
                objINI.WertSchreiben("Verbindungen", "VerbindungOLEDB1", mConStr)
                objINI.WertSchreiben("Verbindungen", "VerbindungODBC1", mConstrODBC)
                objINI.WertSchreiben("Verbindungen", "SQLDBName1", gSQLDBNAme)
                objINI.WertSchreiben("Verbindungen", "SQLServer1", pServer)
                objINI.WertSchreiben("Verbindungen", "SQLPW1", mPWVS & "#######")
                objINI.WertSchreiben("Verbindungen", "Freigegeben1", "wahr")
                objINI.WertSchreiben(gProgrammkuerzel, "Exportpfad", KPPAT.Exportpfad.Text)
                objINI.WertSchreiben(gProgrammkuerzel, "Zoomschriftgroesse", "10")
                objINI.WertSchreiben(gProgrammkuerzel, "SQLServer", InstanzDB)
                gLogW.WriteLine("[" & Date.Now.ToString & "] INI-Datei erstellt.")
            Catch ex As Exception
                gLogW.WriteLine("[" & Date.Now.ToString & "] INI-Datei konnte nicht erstellt werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resets gFehler so that the final message reflects only this uninstall. With Resume Next,
    ''' each removal step is attempted even if an earlier one failed, and each failure is counted.
    ''' </summary>
    Public Sub Deinstallation()

        On Error Resume Next

        Dim gProgrammPfad, gLinkDesktop, gLinkStart As String

        gFehler = 0

        Dim MyKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gKeyPathAT)
        If MyKey IsNot Nothing Then
            gProgrammPfad = MyKey.GetValue("InstallLocation")
            gLinkDesktop = MyKey.GetValue("DesktopLink")
            gLinkStart = MyKey.GetValue("StartmenuLink")
        Else
            gProgrammPfad = "" : gLinkDesktop = "" : gLinkStart = "" : gFehler += 1
            gLogW.WriteLine("[" & Date.Now.ToString & "] Installationspfad in Registry nicht gefunden.")
        End If

        If gProgrammPfad <> "" Then
            If Right(gProgrammPfad, 1) <> "\" Then gProgrammPfad = gProgrammPfad & "\"
            ' Recursive delete of the whole program folder taken from InstallLocation, including
            ' any KPPAT.INI written there.
            System.IO.Directory.Delete(gProgrammPfad, True)
            If Err.Number <> 0 Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Programmordner konnte nicht gelöscht werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
                Err.Clear()
            Else
                gLogW.WriteLine("[" & Date.Now.ToString & "] Programmordner wurde gelöscht.")
            End If
        End If

        If gLinkDesktop <> "" Then
            IO.File.Delete(gLinkDesktop)
            If Err.Number <> 0 Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Desktop-Verknüpfung konnte nicht gelöscht werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
                Err.Clear()
            Else
                gLogW.WriteLine("[" & Date.Now.ToString & "] Desktop-Verknüpfung wurde gelöscht.")
            End If
        End If

        If gLinkStart <> "" Then
            IO.File.Delete(gLinkStart)
            If Err.Number <> 0 Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Startmenü-Verknüpfung konnte nicht gelöscht werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
                Err.Clear()
            Else
                gLogW.WriteLine("[" & Date.Now.ToString & "] Startmenü-Verknüpfung wurde gelöscht.")
            End If
        End If

        MyKey.Close()

        ' The HKLM key tree is removed only after its values have been read above; deleting it
        ' earlier would lose the folder and shortcut paths.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(gKeyPathAT)

        If Err.Number <> 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Registry-Eintrag SOFTWARE\LORDAVEX\KPPATSQL im Zweig LocalMachine konnte nicht gelöscht werden. Fehler: " & Err.Number & " " & Err.Description)
            gFehler += 1
            Err.Clear()
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Registry-Eintrag SOFTWARE\LORDAVEX\KPPATSQL im Zweig LocalMachine wurde gelöscht.")
        End If

        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(gKeyPathAT)

        If Err.Number <> 0 Then
            ' Error number 5 is logged with the success text and is not counted in gFehler.
            If Err.Number <> 5 Then
                gLogW.WriteLine("[" & Date.Now.ToString & "] Registry-Eintrag SOFTWARE\LORDAVEX\KPPATSQL im Zweig CurrentUser konnte nicht gelöscht werden. Fehler: " & Err.Number & " " & Err.Description)
                gFehler += 1
            Else
                gLogW.WriteLine("[" & Date.Now.ToString & "] Registry-Eintrag SOFTWARE\LORDAVEX\KPPATSQL im Zweig CurrentUser wurde gelöscht.")
            End If
        End If

        ' The user-facing message depends only on gFehler, so any single counted failure above
        ' produces the "not complete" notice.
        If gFehler > 0 Then
            gLogW.WriteLine("[" & Date.Now.ToString & "] Deinstallation wurde mit Fehlern abgeschlossen. Eventuell müssen Sie einige Dateien manuell entfernen.")
            MsgBox("Die Deinstallation der Anwendung KPP Auswahltool SQL konnte nicht vollständig durchgeführt werden. Eventuell müssen Sie einige Dateien manuell entfernen.")
        Else
            gLogW.WriteLine("[" & Date.Now.ToString & "] Deinstallation wurde vollständig abgeschlossen.")
            MsgBox("Die Deinstallation der Anwendung KPP Auswahltool SQL wurde vollständig durchfgeführt.")
        End If

    End Sub

    ''' <summary>
    ''' True when the install key exists in HKLM; System_pruefen uses this to enable the uninstall
    ''' button.
    ''' </summary>
    Public Function KPPAT_Regkey() As Boolean

        If Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gKeyPathAT) IsNot Nothing Then
            KPPAT_Regkey = True
        Else
            KPPAT_Regkey = False
        End If

    End Function

End Module
