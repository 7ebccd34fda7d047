<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GrBo_Datei = New System.Windows.Forms.GroupBox()
        Me.ChBo_TaschenEckig = New System.Windows.Forms.CheckBox()
        Me.Bu_SelectAll = New System.Windows.Forms.Button()
        Me.La_Dateiname = New System.Windows.Forms.Label()
        Me.Bu_Zielordner = New System.Windows.Forms.Button()
        Me.La_Zielordner = New System.Windows.Forms.Label()
        Me.ChBo_InZielordner = New System.Windows.Forms.CheckBox()
        Me.LiBoChe_DateiListe = New System.Windows.Forms.CheckedListBox()
        Me.Bu_Ordner_waehlen = New System.Windows.Forms.Button()
        Me.La_Dateipfad = New System.Windows.Forms.Label()
        Me.LiBo_MprDatei = New System.Windows.Forms.ListBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.DGV_MprDatei = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DGV_Tempzeile = New System.Windows.Forms.DataGridView()
        Me.TeBo_MassX = New System.Windows.Forms.TextBox()
        Me.TeBo_MassY = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.La_StartOrdner = New System.Windows.Forms.Label()
        Me.La_Ziel = New System.Windows.Forms.Label()
        Me.Bu_Start = New System.Windows.Forms.Button()
        Me.La_Startinfo = New System.Windows.Forms.Label()
        Me.La_Info = New System.Windows.Forms.Label()
        Me.La_Sprache = New System.Windows.Forms.Label()
        Me.Pic_Handbuch = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.GrBo_Datei.SuspendLayout()
        CType(Me.DGV_MprDatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_Tempzeile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_Handbuch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 433)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(819, 10)
        Me.ProgressBar1.TabIndex = 9
        '
        'GrBo_Datei
        '
        Me.GrBo_Datei.BackColor = System.Drawing.Color.Transparent
        Me.GrBo_Datei.Controls.Add(Me.ChBo_TaschenEckig)
        Me.GrBo_Datei.Location = New System.Drawing.Point(632, 93)
        Me.GrBo_Datei.Name = "GrBo_Datei"
        Me.GrBo_Datei.Size = New System.Drawing.Size(199, 252)
        Me.GrBo_Datei.TabIndex = 43
        Me.GrBo_Datei.TabStop = False
        Me.GrBo_Datei.Text = "Optionen"
        '
        'ChBo_TaschenEckig
        '
        Me.ChBo_TaschenEckig.AutoSize = True
        Me.ChBo_TaschenEckig.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ChBo_TaschenEckig.Location = New System.Drawing.Point(14, 30)
        Me.ChBo_TaschenEckig.Name = "ChBo_TaschenEckig"
        Me.ChBo_TaschenEckig.Size = New System.Drawing.Size(174, 17)
        Me.ChBo_TaschenEckig.TabIndex = 58
        Me.ChBo_TaschenEckig.Text = "Taschen immer eckig erzeugen"
        Me.ChBo_TaschenEckig.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChBo_TaschenEckig.UseVisualStyleBackColor = True
        '
        'Bu_SelectAll
        '
        Me.Bu_SelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!)
        Me.Bu_SelectAll.Location = New System.Drawing.Point(12, 351)
        Me.Bu_SelectAll.Name = "Bu_SelectAll"
        Me.Bu_SelectAll.Size = New System.Drawing.Size(131, 35)
        Me.Bu_SelectAll.TabIndex = 57
        Me.Bu_SelectAll.Text = "Alle auswählen"
        Me.Bu_SelectAll.UseVisualStyleBackColor = True
        Me.Bu_SelectAll.Visible = False
        '
        'La_Dateiname
        '
        Me.La_Dateiname.BackColor = System.Drawing.Color.Transparent
        Me.La_Dateiname.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.La_Dateiname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.La_Dateiname.ForeColor = System.Drawing.Color.White
        Me.La_Dateiname.Location = New System.Drawing.Point(173, 75)
        Me.La_Dateiname.Name = "La_Dateiname"
        Me.La_Dateiname.Size = New System.Drawing.Size(146, 25)
        Me.La_Dateiname.TabIndex = 51
        Me.La_Dateiname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.La_Dateiname.Visible = False
        '
        'Bu_Zielordner
        '
        Me.Bu_Zielordner.Location = New System.Drawing.Point(597, 399)
        Me.Bu_Zielordner.Name = "Bu_Zielordner"
        Me.Bu_Zielordner.Size = New System.Drawing.Size(25, 25)
        Me.Bu_Zielordner.TabIndex = 24
        Me.Bu_Zielordner.Text = "..."
        Me.Bu_Zielordner.UseVisualStyleBackColor = True
        Me.Bu_Zielordner.Visible = False
        '
        'La_Zielordner
        '
        Me.La_Zielordner.BackColor = System.Drawing.Color.AliceBlue
        Me.La_Zielordner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.La_Zielordner.ForeColor = System.Drawing.Color.Black
        Me.La_Zielordner.Location = New System.Drawing.Point(317, 401)
        Me.La_Zielordner.Name = "La_Zielordner"
        Me.La_Zielordner.Size = New System.Drawing.Size(274, 22)
        Me.La_Zielordner.TabIndex = 24
        Me.La_Zielordner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.La_Zielordner.Visible = False
        '
        'ChBo_InZielordner
        '
        Me.ChBo_InZielordner.AutoSize = True
        Me.ChBo_InZielordner.BackColor = System.Drawing.Color.Transparent
        Me.ChBo_InZielordner.ForeColor = System.Drawing.Color.White
        Me.ChBo_InZielordner.Location = New System.Drawing.Point(12, 406)
        Me.ChBo_InZielordner.Name = "ChBo_InZielordner"
        Me.ChBo_InZielordner.Size = New System.Drawing.Size(161, 17)
        Me.ChBo_InZielordner.TabIndex = 20
        Me.ChBo_InZielordner.Text = "Datei in Zielordner schreiben"
        Me.ChBo_InZielordner.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChBo_InZielordner.UseVisualStyleBackColor = False
        Me.ChBo_InZielordner.Visible = False
        '
        'LiBoChe_DateiListe
        '
        Me.LiBoChe_DateiListe.BackColor = System.Drawing.Color.AliceBlue
        Me.LiBoChe_DateiListe.CheckOnClick = True
        Me.LiBoChe_DateiListe.ColumnWidth = 203
        Me.LiBoChe_DateiListe.FormattingEnabled = True
        Me.LiBoChe_DateiListe.Location = New System.Drawing.Point(12, 131)
        Me.LiBoChe_DateiListe.MultiColumn = True
        Me.LiBoChe_DateiListe.Name = "LiBoChe_DateiListe"
        Me.LiBoChe_DateiListe.Size = New System.Drawing.Size(611, 214)
        Me.LiBoChe_DateiListe.TabIndex = 18
        Me.LiBoChe_DateiListe.Visible = False
        '
        'Bu_Ordner_waehlen
        '
        Me.Bu_Ordner_waehlen.BackgroundImage = CType(resources.GetObject("Bu_Ordner_waehlen.BackgroundImage"), System.Drawing.Image)
        Me.Bu_Ordner_waehlen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Bu_Ordner_waehlen.Location = New System.Drawing.Point(12, 80)
        Me.Bu_Ordner_waehlen.Name = "Bu_Ordner_waehlen"
        Me.Bu_Ordner_waehlen.Size = New System.Drawing.Size(45, 45)
        Me.Bu_Ordner_waehlen.TabIndex = 0
        Me.Bu_Ordner_waehlen.UseVisualStyleBackColor = True
        '
        'La_Dateipfad
        '
        Me.La_Dateipfad.BackColor = System.Drawing.Color.AliceBlue
        Me.La_Dateipfad.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.La_Dateipfad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.La_Dateipfad.ForeColor = System.Drawing.Color.Black
        Me.La_Dateipfad.Location = New System.Drawing.Point(172, 100)
        Me.La_Dateipfad.Name = "La_Dateipfad"
        Me.La_Dateipfad.Size = New System.Drawing.Size(450, 25)
        Me.La_Dateipfad.TabIndex = 9
        Me.La_Dateipfad.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LiBo_MprDatei
        '
        Me.LiBo_MprDatei.BackColor = System.Drawing.Color.AliceBlue
        Me.LiBo_MprDatei.FormattingEnabled = True
        Me.LiBo_MprDatei.Location = New System.Drawing.Point(957, 14)
        Me.LiBo_MprDatei.Name = "LiBo_MprDatei"
        Me.LiBo_MprDatei.Size = New System.Drawing.Size(223, 238)
        Me.LiBo_MprDatei.TabIndex = 44
        '
        'DGV_MprDatei
        '
        Me.DGV_MprDatei.AllowUserToAddRows = False
        Me.DGV_MprDatei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_MprDatei.Location = New System.Drawing.Point(12, 458)
        Me.DGV_MprDatei.Name = "DGV_MprDatei"
        Me.DGV_MprDatei.Size = New System.Drawing.Size(819, 66)
        Me.DGV_MprDatei.TabIndex = 45
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'DGV_Tempzeile
        '
        Me.DGV_Tempzeile.AllowUserToAddRows = False
        Me.DGV_Tempzeile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Tempzeile.Location = New System.Drawing.Point(12, 530)
        Me.DGV_Tempzeile.Name = "DGV_Tempzeile"
        Me.DGV_Tempzeile.Size = New System.Drawing.Size(819, 61)
        Me.DGV_Tempzeile.TabIndex = 46
        '
        'TeBo_MassX
        '
        Me.TeBo_MassX.Location = New System.Drawing.Point(461, 17)
        Me.TeBo_MassX.Name = "TeBo_MassX"
        Me.TeBo_MassX.Size = New System.Drawing.Size(100, 20)
        Me.TeBo_MassX.TabIndex = 47
        Me.TeBo_MassX.Visible = False
        '
        'TeBo_MassY
        '
        Me.TeBo_MassY.Location = New System.Drawing.Point(461, 46)
        Me.TeBo_MassY.Name = "TeBo_MassY"
        Me.TeBo_MassY.Size = New System.Drawing.Size(100, 20)
        Me.TeBo_MassY.TabIndex = 48
        Me.TeBo_MassY.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.TeBo_MassX)
        Me.Panel1.Controls.Add(Me.TeBo_MassY)
        Me.Panel1.Location = New System.Drawing.Point(-5, -5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(929, 76)
        Me.Panel1.TabIndex = 117
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(83, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(323, 13)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Konvertiert WoodWop mpr Dateien in svg Dateien für ShaperOrigin"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(14, 14)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 100
        Me.PictureBox2.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(81, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(317, 26)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Konvert mpr to svg     *Beta*"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(558, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(204, 15)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = " Version 1.0.2"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(786, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 99
        Me.PictureBox1.TabStop = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Maroon
        Me.Label20.Location = New System.Drawing.Point(-3, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(950, 4)
        Me.Label20.TabIndex = 31
        '
        'La_StartOrdner
        '
        Me.La_StartOrdner.AutoSize = True
        Me.La_StartOrdner.BackColor = System.Drawing.Color.Transparent
        Me.La_StartOrdner.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!)
        Me.La_StartOrdner.ForeColor = System.Drawing.Color.White
        Me.La_StartOrdner.Location = New System.Drawing.Point(82, 103)
        Me.La_StartOrdner.Name = "La_StartOrdner"
        Me.La_StartOrdner.Size = New System.Drawing.Size(87, 17)
        Me.La_StartOrdner.TabIndex = 118
        Me.La_StartOrdner.Text = "Dateiordner:"
        '
        'La_Ziel
        '
        Me.La_Ziel.AutoSize = True
        Me.La_Ziel.BackColor = System.Drawing.Color.Transparent
        Me.La_Ziel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!)
        Me.La_Ziel.ForeColor = System.Drawing.Color.White
        Me.La_Ziel.Location = New System.Drawing.Point(234, 403)
        Me.La_Ziel.Name = "La_Ziel"
        Me.La_Ziel.Size = New System.Drawing.Size(77, 17)
        Me.La_Ziel.TabIndex = 119
        Me.La_Ziel.Text = "Zielordner:"
        Me.La_Ziel.Visible = False
        '
        'Bu_Start
        '
        Me.Bu_Start.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!)
        Me.Bu_Start.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Bu_Start.Location = New System.Drawing.Point(352, 351)
        Me.Bu_Start.Name = "Bu_Start"
        Me.Bu_Start.Size = New System.Drawing.Size(272, 35)
        Me.Bu_Start.TabIndex = 120
        Me.Bu_Start.Text = "Ausgewählte Dateien bearbeiten"
        Me.Bu_Start.UseVisualStyleBackColor = True
        Me.Bu_Start.Visible = False
        '
        'La_Startinfo
        '
        Me.La_Startinfo.AutoSize = True
        Me.La_Startinfo.BackColor = System.Drawing.Color.Transparent
        Me.La_Startinfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.25!)
        Me.La_Startinfo.ForeColor = System.Drawing.Color.Yellow
        Me.La_Startinfo.Location = New System.Drawing.Point(167, 220)
        Me.La_Startinfo.Name = "La_Startinfo"
        Me.La_Startinfo.Size = New System.Drawing.Size(291, 26)
        Me.La_Startinfo.TabIndex = 121
        Me.La_Startinfo.Text = "Bitte Dateiordner auswählen!"
        '
        'La_Info
        '
        Me.La_Info.AutoSize = True
        Me.La_Info.BackColor = System.Drawing.Color.Transparent
        Me.La_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.La_Info.ForeColor = System.Drawing.Color.White
        Me.La_Info.Location = New System.Drawing.Point(783, 75)
        Me.La_Info.Name = "La_Info"
        Me.La_Info.Size = New System.Drawing.Size(25, 13)
        Me.La_Info.TabIndex = 122
        Me.La_Info.Text = "Info"
        '
        'La_Sprache
        '
        Me.La_Sprache.AutoSize = True
        Me.La_Sprache.BackColor = System.Drawing.Color.Transparent
        Me.La_Sprache.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.La_Sprache.ForeColor = System.Drawing.Color.White
        Me.La_Sprache.Location = New System.Drawing.Point(811, 75)
        Me.La_Sprache.Name = "La_Sprache"
        Me.La_Sprache.Size = New System.Drawing.Size(22, 13)
        Me.La_Sprache.TabIndex = 123
        Me.La_Sprache.Text = "DE"
        '
        'Pic_Handbuch
        '
        Me.Pic_Handbuch.BackColor = System.Drawing.Color.Transparent
        Me.Pic_Handbuch.Image = CType(resources.GetObject("Pic_Handbuch.Image"), System.Drawing.Image)
        Me.Pic_Handbuch.Location = New System.Drawing.Point(781, 351)
        Me.Pic_Handbuch.Name = "Pic_Handbuch"
        Me.Pic_Handbuch.Size = New System.Drawing.Size(50, 50)
        Me.Pic_Handbuch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Handbuch.TabIndex = 102
        Me.Pic_Handbuch.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(568, 17)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(197, 50)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 102
        Me.PictureBox3.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(839, 452)
        Me.Controls.Add(Me.Pic_Handbuch)
        Me.Controls.Add(Me.La_Sprache)
        Me.Controls.Add(Me.La_Info)
        Me.Controls.Add(Me.La_Startinfo)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Bu_Start)
        Me.Controls.Add(Me.La_Ziel)
        Me.Controls.Add(Me.La_StartOrdner)
        Me.Controls.Add(Me.La_Dateiname)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Bu_Zielordner)
        Me.Controls.Add(Me.La_Zielordner)
        Me.Controls.Add(Me.Bu_SelectAll)
        Me.Controls.Add(Me.ChBo_InZielordner)
        Me.Controls.Add(Me.La_Dateipfad)
        Me.Controls.Add(Me.Bu_Ordner_waehlen)
        Me.Controls.Add(Me.LiBoChe_DateiListe)
        Me.Controls.Add(Me.DGV_Tempzeile)
        Me.Controls.Add(Me.DGV_MprDatei)
        Me.Controls.Add(Me.LiBo_MprDatei)
        Me.Controls.Add(Me.GrBo_Datei)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(828, 312)
        Me.Name = "Form1"
        Me.Text = "mpr2svg"
        Me.GrBo_Datei.ResumeLayout(False)
        Me.GrBo_Datei.PerformLayout()
        CType(Me.DGV_MprDatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_Tempzeile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_Handbuch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GrBo_Datei As System.Windows.Forms.GroupBox
    Friend WithEvents Bu_Zielordner As System.Windows.Forms.Button
    Friend WithEvents La_Zielordner As System.Windows.Forms.Label
    Friend WithEvents ChBo_InZielordner As System.Windows.Forms.CheckBox
    Friend WithEvents LiBoChe_DateiListe As System.Windows.Forms.CheckedListBox
    Friend WithEvents Bu_Ordner_waehlen As System.Windows.Forms.Button
    Friend WithEvents La_Dateipfad As System.Windows.Forms.Label
    Friend WithEvents LiBo_MprDatei As System.Windows.Forms.ListBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DGV_MprDatei As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DGV_Tempzeile As System.Windows.Forms.DataGridView
    Friend WithEvents La_Dateiname As System.Windows.Forms.Label
    Friend WithEvents Bu_SelectAll As System.Windows.Forms.Button
    Friend WithEvents TeBo_MassX As System.Windows.Forms.TextBox
    Friend WithEvents TeBo_MassY As System.Windows.Forms.TextBox
    Friend WithEvents ChBo_TaschenEckig As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents La_StartOrdner As System.Windows.Forms.Label
    Friend WithEvents La_Ziel As System.Windows.Forms.Label
    Friend WithEvents Bu_Start As System.Windows.Forms.Button
    Friend WithEvents La_Startinfo As System.Windows.Forms.Label
    Friend WithEvents La_Info As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents La_Sprache As System.Windows.Forms.Label
    Friend WithEvents Pic_Handbuch As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

End Class
