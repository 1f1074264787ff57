<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KPPAT
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KPPAT))
        Me.Folderpath = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Installationspfad = New System.Windows.Forms.TextBox()
        Me.InstallKPPAT = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Verknuepfung = New System.Windows.Forms.CheckBox()
        Me.Startmenue = New System.Windows.Forms.CheckBox()
        Me.Exportpfad = New System.Windows.Forms.TextBox()
        Me.Exportauswahl = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.Fortschritt = New System.Windows.Forms.ProgressBar()
        Me.Meldung = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Portnummer = New System.Windows.Forms.TextBox()
        Me.MeineServer = New System.Windows.Forms.ComboBox()
        Me.Serversuche = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Server_suchen = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ServerVersion = New System.Windows.Forms.ComboBox()
        Me.LocalServerVersions = New System.Windows.Forms.ComboBox()
        Me.DBBenutzer = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DBPasswort = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Ueberschrift = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DBName = New System.Windows.Forms.TextBox()
        Me.IniPfad = New System.Windows.Forms.TextBox()
        Me.IniAuswahl = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.IniDateiErstellen = New System.Windows.Forms.CheckBox()
        Me.IniUeberschrift = New System.Windows.Forms.Label()
        Me.VorlagenLogosKopieren = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Folderpath
        '
        Me.Folderpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Folderpath.Location = New System.Drawing.Point(705, 33)
        Me.Folderpath.Name = "Folderpath"
        Me.Folderpath.Size = New System.Drawing.Size(139, 27)
        Me.Folderpath.TabIndex = 2
        Me.Folderpath.Text = "&Ordner auswählen"
        Me.Folderpath.UseVisualStyleBackColor = True
        '
        'Installationspfad
        '
        Me.Installationspfad.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Installationspfad.Location = New System.Drawing.Point(9, 35)
        Me.Installationspfad.Name = "Installationspfad"
        Me.Installationspfad.Size = New System.Drawing.Size(596, 23)
        Me.Installationspfad.TabIndex = 1
        '
        'InstallKPPAT
        '
        Me.InstallKPPAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstallKPPAT.Location = New System.Drawing.Point(185, 675)
        Me.InstallKPPAT.Name = "InstallKPPAT"
        Me.InstallKPPAT.Size = New System.Drawing.Size(162, 31)
        Me.InstallKPPAT.TabIndex = 14
        Me.InstallKPPAT.Text = "&Weiter"
        Me.InstallKPPAT.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Bitte geben Sie den Ordner an, in den die Anwendung installiert werden soll."
        '
        'Verknuepfung
        '
        Me.Verknuepfung.AutoSize = True
        Me.Verknuepfung.Checked = True
        Me.Verknuepfung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Verknuepfung.Cursor = System.Windows.Forms.Cursors.No
        Me.Verknuepfung.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Verknuepfung.Location = New System.Drawing.Point(9, 126)
        Me.Verknuepfung.Name = "Verknuepfung"
        Me.Verknuepfung.Size = New System.Drawing.Size(381, 21)
        Me.Verknuepfung.TabIndex = 5
        Me.Verknuepfung.Text = "Soll eine Verknüpfung auf dem &Desktop erstellt werden?"
        Me.Verknuepfung.UseVisualStyleBackColor = True
        '
        'Startmenue
        '
        Me.Startmenue.AutoSize = True
        Me.Startmenue.Checked = True
        Me.Startmenue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Startmenue.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Startmenue.Location = New System.Drawing.Point(9, 153)
        Me.Startmenue.Name = "Startmenue"
        Me.Startmenue.Size = New System.Drawing.Size(357, 21)
        Me.Startmenue.TabIndex = 6
        Me.Startmenue.Text = "Soll eine Verknüpfung im &Startmenü erstellt werden?"
        Me.Startmenue.UseVisualStyleBackColor = True
        '
        'Exportpfad
        '
        Me.Exportpfad.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Exportpfad.Location = New System.Drawing.Point(9, 87)
        Me.Exportpfad.Name = "Exportpfad"
        Me.Exportpfad.Size = New System.Drawing.Size(596, 23)
        Me.Exportpfad.TabIndex = 3
        '
        'Exportauswahl
        '
        Me.Exportauswahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Exportauswahl.Location = New System.Drawing.Point(705, 85)
        Me.Exportauswahl.Name = "Exportauswahl"
        Me.Exportauswahl.Size = New System.Drawing.Size(139, 27)
        Me.Exportauswahl.TabIndex = 4
        Me.Exportauswahl.Text = "O&rdner auswählen"
        Me.Exportauswahl.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(477, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Bitte geben Sie den Ordner an, in dem die Exportdateien entstehen sollen."
        '
        'Abbruch
        '
        Me.Abbruch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abbruch.Location = New System.Drawing.Point(511, 675)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(162, 31)
        Me.Abbruch.TabIndex = 15
        Me.Abbruch.Text = "Später &installieren"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'Fortschritt
        '
        Me.Fortschritt.Location = New System.Drawing.Point(9, 617)
        Me.Fortschritt.Name = "Fortschritt"
        Me.Fortschritt.Size = New System.Drawing.Size(661, 19)
        Me.Fortschritt.TabIndex = 45
        '
        'Meldung
        '
        Me.Meldung.AutoSize = True
        Me.Meldung.Location = New System.Drawing.Point(9, 639)
        Me.Meldung.Name = "Meldung"
        Me.Meldung.Size = New System.Drawing.Size(39, 13)
        Me.Meldung.TabIndex = 46
        Me.Meldung.Text = "Label3"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(530, 548)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 17)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "Portnummer"
        '
        'Portnummer
        '
        Me.Portnummer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Portnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Portnummer.Location = New System.Drawing.Point(621, 545)
        Me.Portnummer.Name = "Portnummer"
        Me.Portnummer.Size = New System.Drawing.Size(51, 24)
        Me.Portnummer.TabIndex = 11
        '
        'MeineServer
        '
        Me.MeineServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.MeineServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeineServer.FormattingEnabled = True
        Me.MeineServer.Location = New System.Drawing.Point(9, 545)
        Me.MeineServer.Name = "MeineServer"
        Me.MeineServer.Size = New System.Drawing.Size(512, 24)
        Me.MeineServer.TabIndex = 10
        '
        'Serversuche
        '
        Me.Serversuche.AutoEllipsis = True
        Me.Serversuche.CausesValidation = False
        Me.Serversuche.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Serversuche.Location = New System.Drawing.Point(9, 500)
        Me.Serversuche.Name = "Serversuche"
        Me.Serversuche.Size = New System.Drawing.Size(833, 39)
        Me.Serversuche.TabIndex = 49
        Me.Serversuche.Text = resources.GetString("Serversuche.Text")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(605, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 17)
        Me.Label4.TabIndex = 51
        Me.Label4.Text = "\KPPATSQL"
        '
        'Server_suchen
        '
        Me.Server_suchen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Server_suchen.Location = New System.Drawing.Point(704, 542)
        Me.Server_suchen.Name = "Server_suchen"
        Me.Server_suchen.Size = New System.Drawing.Size(139, 27)
        Me.Server_suchen.TabIndex = 12
        Me.Server_suchen.Text = "Server s&uchen"
        Me.Server_suchen.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 578)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 17)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "SQL Server Version"
        '
        'ServerVersion
        '
        Me.ServerVersion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ServerVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerVersion.FormattingEnabled = True
        Me.ServerVersion.ItemHeight = 16
        Me.ServerVersion.Location = New System.Drawing.Point(149, 575)
        Me.ServerVersion.Name = "ServerVersion"
        Me.ServerVersion.Size = New System.Drawing.Size(372, 24)
        Me.ServerVersion.TabIndex = 10
        '
        'LocalServerVersions
        '
        Me.LocalServerVersions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.LocalServerVersions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalServerVersions.FormattingEnabled = True
        Me.LocalServerVersions.Location = New System.Drawing.Point(704, 578)
        Me.LocalServerVersions.Name = "LocalServerVersions"
        Me.LocalServerVersions.Size = New System.Drawing.Size(139, 24)
        Me.LocalServerVersions.TabIndex = 55
        Me.LocalServerVersions.Visible = False
        '
        'DBBenutzer
        '
        Me.DBBenutzer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBBenutzer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBBenutzer.Location = New System.Drawing.Point(158, 434)
        Me.DBBenutzer.Name = "DBBenutzer"
        Me.DBBenutzer.Size = New System.Drawing.Size(261, 24)
        Me.DBBenutzer.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 465)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 17)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "Passwort "
        '
        'DBPasswort
        '
        Me.DBPasswort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBPasswort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBPasswort.Location = New System.Drawing.Point(158, 461)
        Me.DBPasswort.Name = "DBPasswort"
        Me.DBPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.DBPasswort.Size = New System.Drawing.Size(261, 24)
        Me.DBPasswort.TabIndex = 9
        Me.DBPasswort.UseSystemPasswordChar = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(9, 439)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 17)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "SQL-Benutzer "
        '
        'Ueberschrift
        '
        Me.Ueberschrift.AutoSize = True
        Me.Ueberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ueberschrift.Location = New System.Drawing.Point(9, 357)
        Me.Ueberschrift.Name = "Ueberschrift"
        Me.Ueberschrift.Size = New System.Drawing.Size(189, 17)
        Me.Ueberschrift.TabIndex = 66
        Me.Ueberschrift.Text = "Seit Version 6.0 frei wählbar:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 412)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 17)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "Datenbankname"
        '
        'DBName
        '
        Me.DBName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBName.Location = New System.Drawing.Point(158, 407)
        Me.DBName.Name = "DBName"
        Me.DBName.Size = New System.Drawing.Size(261, 24)
        Me.DBName.TabIndex = 7
        '
        'IniPfad
        '
        Me.IniPfad.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IniPfad.Location = New System.Drawing.Point(33, 317)
        Me.IniPfad.Name = "IniPfad"
        Me.IniPfad.Size = New System.Drawing.Size(596, 23)
        Me.IniPfad.TabIndex = 79
        '
        'IniAuswahl
        '
        Me.IniAuswahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IniAuswahl.Location = New System.Drawing.Point(705, 313)
        Me.IniAuswahl.Name = "IniAuswahl"
        Me.IniAuswahl.Size = New System.Drawing.Size(139, 27)
        Me.IniAuswahl.TabIndex = 81
        Me.IniAuswahl.Text = "O&rdner auswählen"
        Me.IniAuswahl.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(30, 297)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(428, 17)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "Bitte geben Sie den Ordner an, in dem die INI-Datei entstehen soll."
        '
        'IniDateiErstellen
        '
        Me.IniDateiErstellen.AutoSize = True
        Me.IniDateiErstellen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IniDateiErstellen.Location = New System.Drawing.Point(9, 237)
        Me.IniDateiErstellen.Name = "IniDateiErstellen"
        Me.IniDateiErstellen.Size = New System.Drawing.Size(426, 21)
        Me.IniDateiErstellen.TabIndex = 78
        Me.IniDateiErstellen.Text = "Soll für die Verteilung unter Citrix eine INI-Datei erstellt werden?"
        Me.IniDateiErstellen.UseVisualStyleBackColor = True
        '
        'IniUeberschrift
        '
        Me.IniUeberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IniUeberschrift.Location = New System.Drawing.Point(30, 261)
        Me.IniUeberschrift.Name = "IniUeberschrift"
        Me.IniUeberschrift.Size = New System.Drawing.Size(646, 36)
        Me.IniUeberschrift.TabIndex = 77
        Me.IniUeberschrift.Text = resources.GetString("IniUeberschrift.Text")
        '
        'VorlagenLogosKopieren
        '
        Me.VorlagenLogosKopieren.AutoSize = True
        Me.VorlagenLogosKopieren.Checked = True
        Me.VorlagenLogosKopieren.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VorlagenLogosKopieren.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VorlagenLogosKopieren.Location = New System.Drawing.Point(9, 178)
        Me.VorlagenLogosKopieren.Name = "VorlagenLogosKopieren"
        Me.VorlagenLogosKopieren.Size = New System.Drawing.Size(508, 21)
        Me.VorlagenLogosKopieren.TabIndex = 76
        Me.VorlagenLogosKopieren.Text = "Sollen die Vorlagen und Logos ins Anwendungsverzeichnis kopiert werden? "
        Me.VorlagenLogosKopieren.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 202)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(598, 32)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'KPPAT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 712)
        Me.Controls.Add(Me.IniPfad)
        Me.Controls.Add(Me.IniAuswahl)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.IniDateiErstellen)
        Me.Controls.Add(Me.IniUeberschrift)
        Me.Controls.Add(Me.VorlagenLogosKopieren)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DBBenutzer)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.DBPasswort)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Ueberschrift)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.DBName)
        Me.Controls.Add(Me.LocalServerVersions)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ServerVersion)
        Me.Controls.Add(Me.Server_suchen)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Portnummer)
        Me.Controls.Add(Me.MeineServer)
        Me.Controls.Add(Me.Serversuche)
        Me.Controls.Add(Me.Meldung)
        Me.Controls.Add(Me.Fortschritt)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.Exportpfad)
        Me.Controls.Add(Me.Exportauswahl)
        Me.Controls.Add(Me.Startmenue)
        Me.Controls.Add(Me.Verknuepfung)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.InstallKPPAT)
        Me.Controls.Add(Me.Installationspfad)
        Me.Controls.Add(Me.Folderpath)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KPPAT"
        Me.Text = "Installationsassistent KPP Auswahltool 5.02 (Netzwerkinstallation Client)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Folderpath As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Installationspfad As System.Windows.Forms.TextBox
    Friend WithEvents InstallKPPAT As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Verknuepfung As System.Windows.Forms.CheckBox
    Friend WithEvents Startmenue As System.Windows.Forms.CheckBox
    Friend WithEvents Exportpfad As System.Windows.Forms.TextBox
    Friend WithEvents Exportauswahl As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents Fortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents Meldung As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Portnummer As System.Windows.Forms.TextBox
    Friend WithEvents MeineServer As System.Windows.Forms.ComboBox
    Friend WithEvents Serversuche As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Server_suchen As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ServerVersion As System.Windows.Forms.ComboBox
    Friend WithEvents LocalServerVersions As System.Windows.Forms.ComboBox
    Friend WithEvents DBBenutzer As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DBPasswort As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Ueberschrift As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DBName As System.Windows.Forms.TextBox
    Friend WithEvents IniPfad As System.Windows.Forms.TextBox
    Friend WithEvents IniAuswahl As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents IniDateiErstellen As System.Windows.Forms.CheckBox
    Friend WithEvents IniUeberschrift As System.Windows.Forms.Label
    Friend WithEvents VorlagenLogosKopieren As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
