<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.chkAutoStart = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lbl_min = New System.Windows.Forms.Label()
        Me.chk_ChangeStart = New System.Windows.Forms.CheckBox()
        Me.ComboBox_Temps = New System.Windows.Forms.ComboBox()
        Me.chkAleatoire = New System.Windows.Forms.CheckBox()
        Me.chkJouerSon = New System.Windows.Forms.CheckBox()
        Me.chb_def_wallpaper = New System.Windows.Forms.CheckBox()
        Me.chkStartMin = New System.Windows.Forms.CheckBox()
        Me.chkAutoChangement = New System.Windows.Forms.CheckBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.btnFolder_Pictures = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chk_sub_directory = New System.Windows.Forms.CheckBox()
        Me.chkNonFormatPortrait = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbl_mode = New System.Windows.Forms.Label()
        Me.cmb_ZapDropbox = New System.Windows.Forms.ComboBox()
        Me.lbl_size = New System.Windows.Forms.Label()
        Me.btn_title = New System.Windows.Forms.Button()
        Me.cmb_title = New System.Windows.Forms.ComboBox()
        Me.cmb_Around = New System.Windows.Forms.ComboBox()
        Me.chk_around = New System.Windows.Forms.CheckBox()
        Me.chk_FileName = New System.Windows.Forms.CheckBox()
        Me.cmbResolutionMAX = New System.Windows.Forms.ComboBox()
        Me.Dia = New System.Windows.Forms.FolderBrowserDialog()
        Me.btn_Valider = New System.Windows.Forms.Button()
        Me.TB_ImageMagick = New System.Windows.Forms.TrackBar()
        Me.chk_show_notif = New System.Windows.Forms.CheckBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TB_ImageMagick, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkAutoStart
        '
        Me.chkAutoStart.AutoSize = True
        Me.chkAutoStart.Location = New System.Drawing.Point(7, 19)
        Me.chkAutoStart.Name = "chkAutoStart"
        Me.chkAutoStart.Size = New System.Drawing.Size(96, 17)
        Me.chkAutoStart.TabIndex = 1
        Me.chkAutoStart.Text = "Automatic start"
        Me.chkAutoStart.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lbl_min)
        Me.GroupBox3.Controls.Add(Me.chk_ChangeStart)
        Me.GroupBox3.Controls.Add(Me.ComboBox_Temps)
        Me.GroupBox3.Controls.Add(Me.chkAleatoire)
        Me.GroupBox3.Controls.Add(Me.chkJouerSon)
        Me.GroupBox3.Controls.Add(Me.chb_def_wallpaper)
        Me.GroupBox3.Controls.Add(Me.chkStartMin)
        Me.GroupBox3.Controls.Add(Me.chkAutoChangement)
        Me.GroupBox3.Controls.Add(Me.chkAutoStart)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(300, 159)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "General"
        '
        'lbl_min
        '
        Me.lbl_min.AutoSize = True
        Me.lbl_min.Location = New System.Drawing.Point(245, 66)
        Me.lbl_min.Name = "lbl_min"
        Me.lbl_min.Size = New System.Drawing.Size(23, 13)
        Me.lbl_min.TabIndex = 11
        Me.lbl_min.Text = "min"
        '
        'chk_ChangeStart
        '
        Me.chk_ChangeStart.AutoSize = True
        Me.chk_ChangeStart.Location = New System.Drawing.Point(7, 88)
        Me.chk_ChangeStart.Name = "chk_ChangeStart"
        Me.chk_ChangeStart.Size = New System.Drawing.Size(98, 17)
        Me.chk_ChangeStart.TabIndex = 8
        Me.chk_ChangeStart.Text = "Change at start"
        Me.chk_ChangeStart.UseVisualStyleBackColor = True
        '
        'ComboBox_Temps
        '
        Me.ComboBox_Temps.FormattingEnabled = True
        Me.ComboBox_Temps.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "10", "15", "20", "25", "30", "60"})
        Me.ComboBox_Temps.Location = New System.Drawing.Point(201, 63)
        Me.ComboBox_Temps.Name = "ComboBox_Temps"
        Me.ComboBox_Temps.Size = New System.Drawing.Size(38, 21)
        Me.ComboBox_Temps.TabIndex = 5
        '
        'chkAleatoire
        '
        Me.chkAleatoire.AutoSize = True
        Me.chkAleatoire.Location = New System.Drawing.Point(7, 42)
        Me.chkAleatoire.Name = "chkAleatoire"
        Me.chkAleatoire.Size = New System.Drawing.Size(105, 17)
        Me.chkAleatoire.TabIndex = 3
        Me.chkAleatoire.Text = "Random change"
        Me.chkAleatoire.UseVisualStyleBackColor = True
        '
        'chkJouerSon
        '
        Me.chkJouerSon.AutoSize = True
        Me.chkJouerSon.Location = New System.Drawing.Point(7, 111)
        Me.chkJouerSon.Name = "chkJouerSon"
        Me.chkJouerSon.Size = New System.Drawing.Size(99, 17)
        Me.chkJouerSon.TabIndex = 6
        Me.chkJouerSon.Text = "Playing Sounds"
        Me.chkJouerSon.UseVisualStyleBackColor = True
        '
        'chb_def_wallpaper
        '
        Me.chb_def_wallpaper.AutoSize = True
        Me.chb_def_wallpaper.Location = New System.Drawing.Point(7, 134)
        Me.chb_def_wallpaper.Name = "chb_def_wallpaper"
        Me.chb_def_wallpaper.Size = New System.Drawing.Size(148, 17)
        Me.chb_def_wallpaper.TabIndex = 10
        Me.chb_def_wallpaper.Text = "Default wallpaper at close"
        Me.chb_def_wallpaper.UseVisualStyleBackColor = True
        '
        'chkStartMin
        '
        Me.chkStartMin.AutoSize = True
        Me.chkStartMin.Location = New System.Drawing.Point(201, 19)
        Me.chkStartMin.Name = "chkStartMin"
        Me.chkStartMin.Size = New System.Drawing.Size(71, 17)
        Me.chkStartMin.TabIndex = 2
        Me.chkStartMin.Text = "minimized"
        Me.chkStartMin.UseVisualStyleBackColor = True
        '
        'chkAutoChangement
        '
        Me.chkAutoChangement.AutoSize = True
        Me.chkAutoChangement.Location = New System.Drawing.Point(7, 65)
        Me.chkAutoChangement.Name = "chkAutoChangement"
        Me.chkAutoChangement.Size = New System.Drawing.Size(125, 17)
        Me.chkAutoChangement.TabIndex = 4
        Me.chkAutoChangement.Text = "Automatic change all"
        Me.chkAutoChangement.UseVisualStyleBackColor = True
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(6, 20)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(527, 20)
        Me.txtPath.TabIndex = 7
        Me.txtPath.TabStop = False
        '
        'btnFolder_Pictures
        '
        Me.btnFolder_Pictures.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolder_Pictures.Location = New System.Drawing.Point(539, 19)
        Me.btnFolder_Pictures.Name = "btnFolder_Pictures"
        Me.btnFolder_Pictures.Size = New System.Drawing.Size(49, 20)
        Me.btnFolder_Pictures.TabIndex = 8
        Me.btnFolder_Pictures.Text = "..."
        Me.btnFolder_Pictures.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chk_show_notif)
        Me.GroupBox1.Controls.Add(Me.chk_sub_directory)
        Me.GroupBox1.Controls.Add(Me.btnFolder_Pictures)
        Me.GroupBox1.Controls.Add(Me.txtPath)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 177)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(600, 72)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pictures directory"
        '
        'chk_sub_directory
        '
        Me.chk_sub_directory.AutoSize = True
        Me.chk_sub_directory.Location = New System.Drawing.Point(6, 48)
        Me.chk_sub_directory.Name = "chk_sub_directory"
        Me.chk_sub_directory.Size = New System.Drawing.Size(122, 17)
        Me.chk_sub_directory.TabIndex = 10
        Me.chk_sub_directory.Text = "Subdirectory include"
        Me.chk_sub_directory.UseVisualStyleBackColor = True
        '
        'chkNonFormatPortrait
        '
        Me.chkNonFormatPortrait.AutoSize = True
        Me.chkNonFormatPortrait.Location = New System.Drawing.Point(11, 125)
        Me.chkNonFormatPortrait.Name = "chkNonFormatPortrait"
        Me.chkNonFormatPortrait.Size = New System.Drawing.Size(207, 17)
        Me.chkNonFormatPortrait.TabIndex = 17
        Me.chkNonFormatPortrait.Text = "Do not display images in portrait format"
        Me.chkNonFormatPortrait.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl_mode)
        Me.GroupBox2.Controls.Add(Me.cmb_ZapDropbox)
        Me.GroupBox2.Controls.Add(Me.lbl_size)
        Me.GroupBox2.Controls.Add(Me.btn_title)
        Me.GroupBox2.Controls.Add(Me.cmb_title)
        Me.GroupBox2.Controls.Add(Me.chkNonFormatPortrait)
        Me.GroupBox2.Controls.Add(Me.cmb_Around)
        Me.GroupBox2.Controls.Add(Me.chk_around)
        Me.GroupBox2.Controls.Add(Me.chk_FileName)
        Me.GroupBox2.Controls.Add(Me.cmbResolutionMAX)
        Me.GroupBox2.Location = New System.Drawing.Point(317, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(294, 159)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display"
        '
        'lbl_mode
        '
        Me.lbl_mode.AutoSize = True
        Me.lbl_mode.Location = New System.Drawing.Point(8, 20)
        Me.lbl_mode.Name = "lbl_mode"
        Me.lbl_mode.Size = New System.Drawing.Size(34, 13)
        Me.lbl_mode.TabIndex = 24
        Me.lbl_mode.Text = "Mode"
        '
        'cmb_ZapDropbox
        '
        Me.cmb_ZapDropbox.FormattingEnabled = True
        Me.cmb_ZapDropbox.Items.AddRange(New Object() {"Autonome", "Client", "Serveur"})
        Me.cmb_ZapDropbox.Location = New System.Drawing.Point(133, 17)
        Me.cmb_ZapDropbox.Name = "cmb_ZapDropbox"
        Me.cmb_ZapDropbox.Size = New System.Drawing.Size(149, 21)
        Me.cmb_ZapDropbox.TabIndex = 11
        '
        'lbl_size
        '
        Me.lbl_size.AutoSize = True
        Me.lbl_size.Location = New System.Drawing.Point(8, 47)
        Me.lbl_size.Name = "lbl_size"
        Me.lbl_size.Size = New System.Drawing.Size(61, 13)
        Me.lbl_size.TabIndex = 23
        Me.lbl_size.Text = "Picture size"
        '
        'btn_title
        '
        Me.btn_title.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_title.Location = New System.Drawing.Point(233, 71)
        Me.btn_title.Name = "btn_title"
        Me.btn_title.Size = New System.Drawing.Size(49, 21)
        Me.btn_title.TabIndex = 22
        Me.btn_title.Text = "..."
        Me.btn_title.UseVisualStyleBackColor = True
        '
        'cmb_title
        '
        Me.cmb_title.FormattingEnabled = True
        Me.cmb_title.Items.AddRange(New Object() {"Random", "Mode 1", "Mode 2", "Mode 3", "Mode 4", "Mode 5"})
        Me.cmb_title.Location = New System.Drawing.Point(133, 71)
        Me.cmb_title.Name = "cmb_title"
        Me.cmb_title.Size = New System.Drawing.Size(94, 21)
        Me.cmb_title.TabIndex = 21
        '
        'cmb_Around
        '
        Me.cmb_Around.FormattingEnabled = True
        Me.cmb_Around.Items.AddRange(New Object() {"Random", "Mode 1", "Mode 2", "Mode 3", "Mode 4", "Mode 5", "Mode 6"})
        Me.cmb_Around.Location = New System.Drawing.Point(133, 98)
        Me.cmb_Around.Name = "cmb_Around"
        Me.cmb_Around.Size = New System.Drawing.Size(149, 21)
        Me.cmb_Around.TabIndex = 20
        '
        'chk_around
        '
        Me.chk_around.AutoSize = True
        Me.chk_around.Location = New System.Drawing.Point(11, 100)
        Me.chk_around.Name = "chk_around"
        Me.chk_around.Size = New System.Drawing.Size(54, 17)
        Me.chk_around.TabIndex = 19
        Me.chk_around.Text = "Effect"
        Me.chk_around.UseVisualStyleBackColor = True
        '
        'chk_FileName
        '
        Me.chk_FileName.AutoSize = True
        Me.chk_FileName.Location = New System.Drawing.Point(11, 73)
        Me.chk_FileName.Name = "chk_FileName"
        Me.chk_FileName.Size = New System.Drawing.Size(73, 17)
        Me.chk_FileName.TabIndex = 18
        Me.chk_FileName.Text = "File Name"
        Me.chk_FileName.UseVisualStyleBackColor = True
        '
        'cmbResolutionMAX
        '
        Me.cmbResolutionMAX.FormattingEnabled = True
        Me.cmbResolutionMAX.Location = New System.Drawing.Point(133, 44)
        Me.cmbResolutionMAX.Name = "cmbResolutionMAX"
        Me.cmbResolutionMAX.Size = New System.Drawing.Size(149, 21)
        Me.cmbResolutionMAX.TabIndex = 11
        '
        'Dia
        '
        Me.Dia.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'btn_Valider
        '
        Me.btn_Valider.Location = New System.Drawing.Point(517, 255)
        Me.btn_Valider.Name = "btn_Valider"
        Me.btn_Valider.Size = New System.Drawing.Size(94, 23)
        Me.btn_Valider.TabIndex = 9
        Me.btn_Valider.Text = "Ok"
        Me.btn_Valider.UseVisualStyleBackColor = True
        '
        'TB_ImageMagick
        '
        Me.TB_ImageMagick.LargeChange = 1
        Me.TB_ImageMagick.Location = New System.Drawing.Point(11, 255)
        Me.TB_ImageMagick.Minimum = 1
        Me.TB_ImageMagick.Name = "TB_ImageMagick"
        Me.TB_ImageMagick.Size = New System.Drawing.Size(239, 45)
        Me.TB_ImageMagick.TabIndex = 10
        Me.TB_ImageMagick.Value = 1
        '
        'chk_show_notif
        '
        Me.chk_show_notif.AutoSize = True
        Me.chk_show_notif.Location = New System.Drawing.Point(317, 48)
        Me.chk_show_notif.Name = "chk_show_notif"
        Me.chk_show_notif.Size = New System.Drawing.Size(148, 17)
        Me.chk_show_notif.TabIndex = 11
        Me.chk_show_notif.Text = "Show desktop notification"
        Me.chk_show_notif.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(622, 290)
        Me.Controls.Add(Me.TB_ImageMagick)
        Me.Controls.Add(Me.btn_Valider)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZapDropbox - Adjustment Program..."
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.TB_ImageMagick, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAutoStart As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents btnFolder_Pictures As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Dia As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkAutoChangement As System.Windows.Forms.CheckBox
    Friend WithEvents chkJouerSon As System.Windows.Forms.CheckBox
    Friend WithEvents chkNonFormatPortrait As System.Windows.Forms.CheckBox
    Friend WithEvents chkAleatoire As System.Windows.Forms.CheckBox
    Friend WithEvents cmbResolutionMAX As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Temps As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Valider As System.Windows.Forms.Button
    Friend WithEvents chk_sub_directory As System.Windows.Forms.CheckBox
    Friend WithEvents chb_def_wallpaper As System.Windows.Forms.CheckBox
    Friend WithEvents chk_FileName As System.Windows.Forms.CheckBox
    Friend WithEvents chk_around As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_Around As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_title As System.Windows.Forms.ComboBox
    Friend WithEvents btn_title As System.Windows.Forms.Button
    Friend WithEvents chk_ChangeStart As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartMin As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_ZapDropbox As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_size As System.Windows.Forms.Label
    Friend WithEvents lbl_mode As System.Windows.Forms.Label
    Friend WithEvents lbl_min As System.Windows.Forms.Label
    Friend WithEvents TB_ImageMagick As System.Windows.Forms.TrackBar
    Friend WithEvents chk_show_notif As System.Windows.Forms.CheckBox
End Class
