<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQLAnbindung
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
        Me.Ueberschrift = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DBName = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DBBenutzer = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DBPasswort = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MeineServer = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Portnummer = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ServerVersion = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPwd = New System.Windows.Forms.TextBox()
        Me.chkIntSec = New System.Windows.Forms.CheckBox()
        Me.Fortschritt = New System.Windows.Forms.ProgressBar()
        Me.Meldung = New System.Windows.Forms.Label()
        Me.InstallDB = New System.Windows.Forms.Button()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Ueberschrift
        '
        Me.Ueberschrift.AutoSize = True
        Me.Ueberschrift.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ueberschrift.Location = New System.Drawing.Point(10, 10)
        Me.Ueberschrift.Name = "Ueberschrift"
        Me.Ueberschrift.Size = New System.Drawing.Size(85, 17)
        Me.Ueberschrift.TabIndex = 20
        Me.Ueberschrift.Text = "Ueberschrift"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 17)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Datenbankname"
        '
        'DBName
        '
        Me.DBName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBName.Location = New System.Drawing.Point(166, 55)
        Me.DBName.Name = "DBName"
        Me.DBName.Size = New System.Drawing.Size(261, 24)
        Me.DBName.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 17)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "SQL-Benutzer "
        '
        'DBBenutzer
        '
        Me.DBBenutzer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBBenutzer.Location = New System.Drawing.Point(166, 82)
        Me.DBBenutzer.Name = "DBBenutzer"
        Me.DBBenutzer.Size = New System.Drawing.Size(261, 24)
        Me.DBBenutzer.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(10, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 17)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "Passwort "
        '
        'DBPasswort
        '
        Me.DBPasswort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DBPasswort.Location = New System.Drawing.Point(166, 109)
        Me.DBPasswort.Name = "DBPasswort"
        Me.DBPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.DBPasswort.Size = New System.Drawing.Size(261, 24)
        Me.DBPasswort.TabIndex = 3
        Me.DBPasswort.UseSystemPasswordChar = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(707, 36)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Bitte geben Sie den Server an, auf dem die KPP Datenbank angelegt werden soll, und dann Benutzername und Passwort eines Benutzers, der auf diesem Server administrative Rechte hat."
        '
        'MeineServer
        '
        Me.MeineServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeineServer.FormattingEnabled = True
        Me.MeineServer.Location = New System.Drawing.Point(14, 184)
        Me.MeineServer.Name = "MeineServer"
        Me.MeineServer.Size = New System.Drawing.Size(521, 24)
        Me.MeineServer.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(450, 294)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 17)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Portnummer"
        '
        'Portnummer
        '
        Me.Portnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Portnummer.Location = New System.Drawing.Point(541, 293)
        Me.Portnummer.Name = "Portnummer"
        Me.Portnummer.Size = New System.Drawing.Size(115, 24)
        Me.Portnummer.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 294)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 17)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "SQL Server Version"
        '
        'ServerVersion
        '
        Me.ServerVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerVersion.FormattingEnabled = True
        Me.ServerVersion.Location = New System.Drawing.Point(166, 290)
        Me.ServerVersion.Name = "ServerVersion"
        Me.ServerVersion.Size = New System.Drawing.Size(278, 24)
        Me.ServerVersion.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 322)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 17)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Serveradministrator"
        '
        'txtUserID
        '
        Me.txtUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserID.Location = New System.Drawing.Point(166, 317)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(278, 24)
        Me.txtUserID.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 349)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 17)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Admin-Passwort"
        '
        'txtPwd
        '
        Me.txtPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPwd.Location = New System.Drawing.Point(166, 344)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(278, 24)
        Me.txtPwd.TabIndex = 8
        Me.txtPwd.UseSystemPasswordChar = True
        '
        'chkIntSec
        '
        Me.chkIntSec.AutoSize = True
        Me.chkIntSec.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIntSec.Location = New System.Drawing.Point(453, 334)
        Me.chkIntSec.Name = "chkIntSec"
        Me.chkIntSec.Size = New System.Drawing.Size(146, 21)
        Me.chkIntSec.TabIndex = 9
        Me.chkIntSec.Text = "&Integrated Security"
        Me.chkIntSec.UseVisualStyleBackColor = True
        '
        'Fortschritt
        '
        Me.Fortschritt.Location = New System.Drawing.Point(15, 389)
        Me.Fortschritt.Name = "Fortschritt"
        Me.Fortschritt.Size = New System.Drawing.Size(706, 17)
        Me.Fortschritt.TabIndex = 29
        '
        'Meldung
        '
        Me.Meldung.AutoSize = True
        Me.Meldung.Location = New System.Drawing.Point(15, 409)
        Me.Meldung.Name = "Meldung"
        Me.Meldung.Size = New System.Drawing.Size(39, 13)
        Me.Meldung.TabIndex = 30
        Me.Meldung.Text = "Meldung"
        '
        'InstallDB
        '
        Me.InstallDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstallDB.Location = New System.Drawing.Point(89, 440)
        Me.InstallDB.Name = "InstallDB"
        Me.InstallDB.Size = New System.Drawing.Size(209, 29)
        Me.InstallDB.TabIndex = 10
        Me.InstallDB.Text = "&Weiter"
        Me.InstallDB.UseVisualStyleBackColor = True
        '
        'Abbruch
        '
        Me.Abbruch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abbruch.Location = New System.Drawing.Point(447, 440)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(209, 29)
        Me.Abbruch.TabIndex = 11
        Me.Abbruch.Text = "&Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'SQLAnbindung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 495)
        Me.ControlBox = False
        Me.Controls.Add(Me.Ueberschrift)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.DBName)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.DBBenutzer)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.DBPasswort)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MeineServer)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Portnummer)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ServerVersion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPwd)
        Me.Controls.Add(Me.chkIntSec)
        Me.Controls.Add(Me.Fortschritt)
        Me.Controls.Add(Me.Meldung)
        Me.Controls.Add(Me.InstallDB)
        Me.Controls.Add(Me.Abbruch)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SQLAnbindung"
        Me.Text = "Installation der Datenbank des KPP Auswahltools"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Ueberschrift As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DBName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DBBenutzer As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DBPasswort As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MeineServer As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Portnummer As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ServerVersion As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents chkIntSec As System.Windows.Forms.CheckBox
    Friend WithEvents Fortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents Meldung As System.Windows.Forms.Label
    Friend WithEvents InstallDB As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
End Class
