<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnInstall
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnInstall))
        Me.Suche = New System.Windows.Forms.Button()
        Me.Ueberschrift = New System.Windows.Forms.Label()
        Me.DBBenutzer = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DBPasswort = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DBName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ServerVersion = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Portnummer = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkIntSec = New System.Windows.Forms.CheckBox()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.LocalServerVersions = New System.Windows.Forms.ComboBox()
        Me.Meldung = New System.Windows.Forms.Label()
        Me.Fortschritt = New System.Windows.Forms.ProgressBar()
        Me.MeineServer = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Serversuche = New System.Windows.Forms.Label()
        Me.UnInstallDB = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Suche
        '
        Me.Suche.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Suche.Location = New System.Drawing.Point(541, 181)
        Me.Suche.Name = "Suche"
        Me.Suche.Size = New System.Drawing.Size(115, 27)
        Me.Suche.TabIndex = 85
        Me.Suche.Text = "&Serversuche"
        Me.Suche.UseVisualStyleBackColor = True
        '
        'Ueberschrift
        '
        Me.Ueberschrift.AutoSize = True
        Me.Ueberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ueberschrift.Location = New System.Drawing.Point(10, 10)
        Me.Ueberschrift.Name = "Ueberschrift"
        Me.Ueberschrift.Size = New System.Drawing.Size(85, 17)
        Me.Ueberschrift.TabIndex = 103
        Me.Ueberschrift.Text = "Ueberschrift"
        '
        'DBBenutzer
        '
        Me.DBBenutzer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBBenutzer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBBenutzer.Location = New System.Drawing.Point(166, 82)
        Me.DBBenutzer.Name = "DBBenutzer"
        Me.DBBenutzer.Size = New System.Drawing.Size(261, 24)
        Me.DBBenutzer.TabIndex = 80
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 17)
        Me.Label12.TabIndex = 102
        Me.Label12.Text = "Passwort "
        '
        'DBPasswort
        '
        Me.DBPasswort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBPasswort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBPasswort.Location = New System.Drawing.Point(166, 109)
        Me.DBPasswort.Name = "DBPasswort"
        Me.DBPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.DBPasswort.Size = New System.Drawing.Size(261, 24)
        Me.DBPasswort.TabIndex = 81
        Me.DBPasswort.UseSystemPasswordChar = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 17)
        Me.Label11.TabIndex = 101
        Me.Label11.Text = "SQL-Benutzer "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 17)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "Datenbankname"
        '
        'DBName
        '
        Me.DBName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBName.Location = New System.Drawing.Point(166, 55)
        Me.DBName.Name = "DBName"
        Me.DBName.Size = New System.Drawing.Size(261, 24)
        Me.DBName.TabIndex = 79
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 294)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 17)
        Me.Label9.TabIndex = 99
        Me.Label9.Text = "SQL Server Version"
        '
        'ServerVersion
        '
        Me.ServerVersion.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ServerVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerVersion.FormattingEnabled = True
        Me.ServerVersion.Location = New System.Drawing.Point(166, 290)
        Me.ServerVersion.Name = "ServerVersion"
        Me.ServerVersion.Size = New System.Drawing.Size(278, 24)
        Me.ServerVersion.TabIndex = 86
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(450, 294)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 17)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "Portnummer"
        '
        'Portnummer
        '
        Me.Portnummer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Portnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Portnummer.Location = New System.Drawing.Point(541, 293)
        Me.Portnummer.Name = "Portnummer"
        Me.Portnummer.Size = New System.Drawing.Size(115, 24)
        Me.Portnummer.TabIndex = 87
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 349)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 17)
        Me.Label3.TabIndex = 97
        Me.Label3.Text = "Admin-Passwort"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 322)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 17)
        Me.Label2.TabIndex = 96
        Me.Label2.Text = "Serveradministrator"
        '
        'chkIntSec
        '
        Me.chkIntSec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIntSec.AutoSize = True
        Me.chkIntSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIntSec.Location = New System.Drawing.Point(453, 334)
        Me.chkIntSec.Name = "chkIntSec"
        Me.chkIntSec.Size = New System.Drawing.Size(146, 21)
        Me.chkIntSec.TabIndex = 90
        Me.chkIntSec.Text = "&Integrated Security"
        Me.chkIntSec.UseVisualStyleBackColor = True
        '
        'txtPwd
        '
        Me.txtPwd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwd.Location = New System.Drawing.Point(166, 344)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(278, 24)
        Me.txtPwd.TabIndex = 89
        Me.txtPwd.UseSystemPasswordChar = True
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserID.Location = New System.Drawing.Point(166, 317)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(278, 24)
        Me.txtUserID.TabIndex = 88
        '
        'Abbruch
        '
        Me.Abbruch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abbruch.Location = New System.Drawing.Point(447, 440)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(209, 29)
        Me.Abbruch.TabIndex = 92
        Me.Abbruch.Text = "&Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'LocalServerVersions
        '
        Me.LocalServerVersions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.LocalServerVersions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalServerVersions.FormattingEnabled = True
        Me.LocalServerVersions.Location = New System.Drawing.Point(661, 84)
        Me.LocalServerVersions.Name = "LocalServerVersions"
        Me.LocalServerVersions.Size = New System.Drawing.Size(58, 24)
        Me.LocalServerVersions.TabIndex = 95
        Me.LocalServerVersions.Visible = False
        '
        'Meldung
        '
        Me.Meldung.AutoSize = True
        Me.Meldung.Location = New System.Drawing.Point(15, 409)
        Me.Meldung.Name = "Meldung"
        Me.Meldung.Size = New System.Drawing.Size(39, 13)
        Me.Meldung.TabIndex = 94
        Me.Meldung.Text = "Label3"
        '
        'Fortschritt
        '
        Me.Fortschritt.Location = New System.Drawing.Point(15, 389)
        Me.Fortschritt.Name = "Fortschritt"
        Me.Fortschritt.Size = New System.Drawing.Size(706, 17)
        Me.Fortschritt.TabIndex = 93
        '
        'MeineServer
        '
        Me.MeineServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.MeineServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeineServer.FormattingEnabled = True
        Me.MeineServer.ItemHeight = 16
        Me.MeineServer.Location = New System.Drawing.Point(14, 184)
        Me.MeineServer.Name = "MeineServer"
        Me.MeineServer.Size = New System.Drawing.Size(521, 24)
        Me.MeineServer.TabIndex = 82
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 238)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(707, 48)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Bitte wählen Sie den Server aus, auf dem sich die KPP Datenbank befindet und geben" & _
    " dann Benutzername und Passwort eines Benutzers ein, der auf diesem Server admini" & _
    "strative Rechte hat. "
        '
        'Serversuche
        '
        Me.Serversuche.AutoSize = True
        Me.Serversuche.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Serversuche.Location = New System.Drawing.Point(12, 141)
        Me.Serversuche.Name = "Serversuche"
        Me.Serversuche.Size = New System.Drawing.Size(88, 17)
        Me.Serversuche.TabIndex = 83
        Me.Serversuche.Text = "Serversuche"
        '
        'UnInstallDB
        '
        Me.UnInstallDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnInstallDB.Location = New System.Drawing.Point(89, 440)
        Me.UnInstallDB.Name = "UnInstallDB"
        Me.UnInstallDB.Size = New System.Drawing.Size(209, 29)
        Me.UnInstallDB.TabIndex = 91
        Me.UnInstallDB.Text = "&Weiter"
        Me.UnInstallDB.UseVisualStyleBackColor = True
        '
        'UnInstall
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 495)
        Me.ControlBox = False
        Me.Controls.Add(Me.Suche)
        Me.Controls.Add(Me.Ueberschrift)
        Me.Controls.Add(Me.DBBenutzer)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.DBPasswort)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.DBName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ServerVersion)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Portnummer)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkIntSec)
        Me.Controls.Add(Me.txtPwd)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.LocalServerVersions)
        Me.Controls.Add(Me.Meldung)
        Me.Controls.Add(Me.Fortschritt)
        Me.Controls.Add(Me.MeineServer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Serversuche)
        Me.Controls.Add(Me.UnInstallDB)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UnInstall"
        Me.Text = "Deinstallation des KPP Auswahltools"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Suche As System.Windows.Forms.Button
    Friend WithEvents Ueberschrift As System.Windows.Forms.Label
    Friend WithEvents DBBenutzer As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DBPasswort As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DBName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ServerVersion As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Portnummer As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkIntSec As System.Windows.Forms.CheckBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents LocalServerVersions As System.Windows.Forms.ComboBox
    Friend WithEvents Meldung As System.Windows.Forms.Label
    Friend WithEvents Fortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents MeineServer As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Serversuche As System.Windows.Forms.Label
    Friend WithEvents UnInstallDB As System.Windows.Forms.Button
End Class
