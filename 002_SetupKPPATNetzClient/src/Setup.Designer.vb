<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setup))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Willkommen = New System.Windows.Forms.Label()
        Me.Starttext = New System.Windows.Forms.Label()
        Me.KPPAT_Installation = New System.Windows.Forms.Button()
        Me.AccessRuntime = New System.Windows.Forms.Button()
        Me.OfficePfad = New System.Windows.Forms.TextBox()
        Me.Abbrechen = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NativeClient11 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Deinstallieren_Label = New System.Windows.Forms.Label()
        Me.Deinstallieren = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(636, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(266, 103)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Willkommen
        '
        Me.Willkommen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Willkommen.Location = New System.Drawing.Point(14, 65)
        Me.Willkommen.Name = "Willkommen"
        Me.Willkommen.Size = New System.Drawing.Size(616, 23)
        Me.Willkommen.TabIndex = 2
        Me.Willkommen.Text = "Willkommen bei der Installation des KPP Auswahltools Version 5.02 (Lokale Install" & _
    "ation)"
        '
        'Starttext
        '
        Me.Starttext.AutoSize = True
        Me.Starttext.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Starttext.Location = New System.Drawing.Point(14, 134)
        Me.Starttext.Name = "Starttext"
        Me.Starttext.Size = New System.Drawing.Size(324, 17)
        Me.Starttext.TabIndex = 3
        Me.Starttext.Text = "Folgende Komponenten können installiert werden:"
        '
        'KPPAT_Installation
        '
        Me.KPPAT_Installation.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KPPAT_Installation.Location = New System.Drawing.Point(17, 426)
        Me.KPPAT_Installation.Name = "KPPAT_Installation"
        Me.KPPAT_Installation.Size = New System.Drawing.Size(307, 30)
        Me.KPPAT_Installation.TabIndex = 4
        Me.KPPAT_Installation.Text = "&KPP Auswahltool Version 5.02"
        Me.KPPAT_Installation.UseVisualStyleBackColor = True
        '
        'AccessRuntime
        '
        Me.AccessRuntime.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AccessRuntime.Location = New System.Drawing.Point(17, 342)
        Me.AccessRuntime.Name = "AccessRuntime"
        Me.AccessRuntime.Size = New System.Drawing.Size(307, 30)
        Me.AccessRuntime.TabIndex = 1
        Me.AccessRuntime.Text = "&Access 2010 Runtime"
        Me.AccessRuntime.UseVisualStyleBackColor = True
        '
        'OfficePfad
        '
        Me.OfficePfad.AcceptsReturn = True
        Me.OfficePfad.AcceptsTab = True
        Me.OfficePfad.BackColor = System.Drawing.SystemColors.HighlightText
        Me.OfficePfad.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OfficePfad.ForeColor = System.Drawing.Color.Black
        Me.OfficePfad.Location = New System.Drawing.Point(17, 164)
        Me.OfficePfad.MaximumSize = New System.Drawing.Size(1800, 300)
        Me.OfficePfad.MinimumSize = New System.Drawing.Size(776, 60)
        Me.OfficePfad.Multiline = True
        Me.OfficePfad.Name = "OfficePfad"
        Me.OfficePfad.ReadOnly = True
        Me.OfficePfad.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OfficePfad.Size = New System.Drawing.Size(885, 150)
        Me.OfficePfad.TabIndex = 10
        Me.OfficePfad.TabStop = False
        '
        'Abbrechen
        '
        Me.Abbrechen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abbrechen.Location = New System.Drawing.Point(782, 481)
        Me.Abbrechen.Name = "Abbrechen"
        Me.Abbrechen.Size = New System.Drawing.Size(120, 30)
        Me.Abbrechen.TabIndex = 6
        Me.Abbrechen.Text = "&Abbruch"
        Me.Abbrechen.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(343, 341)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(542, 17)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "1. Falls auf dem Rechner, auf dem die Anwendung ausgeführt werden soll, kein Acces" & _
    "s 2002 oder höher"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(357, 358)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(542, 15)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "vorhanden ist, installieren Sie bitte die Runtime-Umgebung."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(343, 433)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(390, 15)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "3. Installieren Sie anschließend die Anwendung (zwingend notwendig)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(358, 398)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(251, 15)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "vorhanden ist, muss er jetzt installiert werden"
        '
        'NativeClient11
        '
        Me.NativeClient11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NativeClient11.Location = New System.Drawing.Point(17, 383)
        Me.NativeClient11.Name = "NativeClient11"
        Me.NativeClient11.Size = New System.Drawing.Size(307, 30)
        Me.NativeClient11.TabIndex = 2
        Me.NativeClient11.Text = "&Native Client für SQL Server 2012 oder höher"
        Me.NativeClient11.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(343, 383)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(510, 15)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "2. Falls auf dem Rechner, auf dem die Anwendung ausgeführt werden soll, kein Nativ" & _
    "e Client"
        '
        'Deinstallieren_Label
        '
        Me.Deinstallieren_Label.AutoSize = True
        Me.Deinstallieren_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Deinstallieren_Label.Location = New System.Drawing.Point(358, 488)
        Me.Deinstallieren_Label.Name = "Deinstallieren_Label"
        Me.Deinstallieren_Label.Size = New System.Drawing.Size(285, 15)
        Me.Deinstallieren_Label.TabIndex = 25
        Me.Deinstallieren_Label.Text = "Entfernen Sie die Anwendung von diesem Rechner"
        '
        'Deinstallieren
        '
        Me.Deinstallieren.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Deinstallieren.Location = New System.Drawing.Point(17, 481)
        Me.Deinstallieren.Name = "Deinstallieren"
        Me.Deinstallieren.Size = New System.Drawing.Size(307, 30)
        Me.Deinstallieren.TabIndex = 5
        Me.Deinstallieren.Text = "&Deinstallieren"
        Me.Deinstallieren.UseVisualStyleBackColor = True
        '
        'Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(927, 552)
        Me.ControlBox = False
        Me.Controls.Add(Me.Deinstallieren_Label)
        Me.Controls.Add(Me.Deinstallieren)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.NativeClient11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.OfficePfad)
        Me.Controls.Add(Me.AccessRuntime)
        Me.Controls.Add(Me.KPPAT_Installation)
        Me.Controls.Add(Me.Abbrechen)
        Me.Controls.Add(Me.Starttext)
        Me.Controls.Add(Me.Willkommen)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setup"
        Me.Text = "Setup KPP AT 5.02 (Lokale Installation)"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Willkommen As System.Windows.Forms.Label
    Friend WithEvents Starttext As System.Windows.Forms.Label
    Friend WithEvents KPPAT_Installation As System.Windows.Forms.Button
    Friend WithEvents AccessRuntime As System.Windows.Forms.Button
    Friend WithEvents OfficePfad As System.Windows.Forms.TextBox
    Friend WithEvents Abbrechen As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NativeClient11 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Deinstallieren_Label As System.Windows.Forms.Label
    Friend WithEvents Deinstallieren As System.Windows.Forms.Button

End Class
