<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setup))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Willkommen = New System.Windows.Forms.Label()
        Me.Starttext = New System.Windows.Forms.Label()
        Me.OfficePfad = New System.Windows.Forms.TextBox()
        Me.Abbrechen = New System.Windows.Forms.Button()
        Me.KPPDB = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Deinstallieren_Label = New System.Windows.Forms.Label()
        Me.Deinstallieren = New System.Windows.Forms.Button()
        Me.LocalServers = New System.Windows.Forms.ComboBox()
        Me.LocalServerVersions = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NativeClient11 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(686, 26)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(266, 103)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Willkommen
        '
        Me.Willkommen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Willkommen.Location = New System.Drawing.Point(14, 70)
        Me.Willkommen.Name = "Willkommen"
        Me.Willkommen.Size = New System.Drawing.Size(650, 17)
        Me.Willkommen.TabIndex = 2
        Me.Willkommen.Text = "Willkommen bei der Installation des KPP Auswahltools Version 5.02 (Lokale Installa" & _
    "tion)"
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
        Me.OfficePfad.Size = New System.Drawing.Size(935, 150)
        Me.OfficePfad.TabIndex = 10
        Me.OfficePfad.TabStop = False
        '
        'Abbrechen
        '
        Me.Abbrechen.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Abbrechen.Location = New System.Drawing.Point(838, 484)
        Me.Abbrechen.Name = "Abbrechen"
        Me.Abbrechen.Size = New System.Drawing.Size(120, 30)
        Me.Abbrechen.TabIndex = 6
        Me.Abbrechen.Text = "&Abbrechen"
        Me.Abbrechen.UseVisualStyleBackColor = True
        '
        'KPPDB
        '
        Me.KPPDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KPPDB.Location = New System.Drawing.Point(17, 410)
        Me.KPPDB.Name = "KPPDB"
        Me.KPPDB.Size = New System.Drawing.Size(308, 30)
        Me.KPPDB.TabIndex = 4
        Me.KPPDB.Text = "&KPP Datenbank erstellen"
        Me.KPPDB.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(342, 417)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(579, 15)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "2. Installieren Sie abschließend die Datenbank auf dem ausgewählten SQL-Server (zw" & _
    "ingend notwendig)"
        '
        'Deinstallieren_Label
        '
        Me.Deinstallieren_Label.AutoSize = True
        Me.Deinstallieren_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Deinstallieren_Label.Location = New System.Drawing.Point(357, 491)
        Me.Deinstallieren_Label.Name = "Deinstallieren_Label"
        Me.Deinstallieren_Label.Size = New System.Drawing.Size(307, 15)
        Me.Deinstallieren_Label.TabIndex = 20
        Me.Deinstallieren_Label.Text = "Entfernen Sie die Datenbank KPP von diesem Rechner"
        '
        'Deinstallieren
        '
        Me.Deinstallieren.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Deinstallieren.Location = New System.Drawing.Point(17, 484)
        Me.Deinstallieren.Name = "Deinstallieren"
        Me.Deinstallieren.Size = New System.Drawing.Size(308, 30)
        Me.Deinstallieren.TabIndex = 5
        Me.Deinstallieren.Text = "&Deinstallieren"
        Me.Deinstallieren.UseVisualStyleBackColor = True
        '
        'LocalServers
        '
        Me.LocalServers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.LocalServers.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalServers.FormattingEnabled = True
        Me.LocalServers.Location = New System.Drawing.Point(17, 90)
        Me.LocalServers.Name = "LocalServers"
        Me.LocalServers.Size = New System.Drawing.Size(565, 24)
        Me.LocalServers.TabIndex = 22
        Me.LocalServers.Visible = False
        '
        'LocalServerVersions
        '
        Me.LocalServerVersions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.LocalServerVersions.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalServerVersions.FormattingEnabled = True
        Me.LocalServerVersions.Location = New System.Drawing.Point(17, 34)
        Me.LocalServerVersions.Name = "LocalServerVersions"
        Me.LocalServerVersions.Size = New System.Drawing.Size(565, 24)
        Me.LocalServerVersions.TabIndex = 32
        Me.LocalServerVersions.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(357, 383)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(251, 15)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "vorhanden ist, muss er jetzt installiert werden"
        '
        'NativeClient11
        '
        Me.NativeClient11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NativeClient11.Location = New System.Drawing.Point(17, 368)
        Me.NativeClient11.Name = "NativeClient11"
        Me.NativeClient11.Size = New System.Drawing.Size(308, 30)
        Me.NativeClient11.TabIndex = 2
        Me.NativeClient11.Text = "&Native Client für SQL Server 2012 oder höher"
        Me.NativeClient11.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(342, 368)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(440, 15)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "1. Falls auf dem Rechner, auf dem das Setup ausgeführt wird, kein Native Client"
        '
        'Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 566)
        Me.Controls.Add(Me.LocalServerVersions)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.NativeClient11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LocalServers)
        Me.Controls.Add(Me.Deinstallieren_Label)
        Me.Controls.Add(Me.Deinstallieren)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.KPPDB)
        Me.Controls.Add(Me.OfficePfad)
        Me.Controls.Add(Me.Abbrechen)
        Me.Controls.Add(Me.Starttext)
        Me.Controls.Add(Me.Willkommen)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Setup"
        Me.Text = "Setup KPP AT 5.02 (Lokale Installation)"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Willkommen As System.Windows.Forms.Label
    Friend WithEvents Starttext As System.Windows.Forms.Label
    Friend WithEvents OfficePfad As System.Windows.Forms.TextBox
    Friend WithEvents Abbrechen As System.Windows.Forms.Button
    Friend WithEvents KPPDB As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Deinstallieren_Label As System.Windows.Forms.Label
    Friend WithEvents Deinstallieren As System.Windows.Forms.Button
    Friend WithEvents LocalServers As System.Windows.Forms.ComboBox
    Friend WithEvents LocalServerVersions As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NativeClient11 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
