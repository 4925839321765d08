<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.tmTime = New System.Windows.Forms.Timer(Me.components)
        Me.ntInc = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpécialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PlayingSoundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WallpaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.WallpaperPreviousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeWallpaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlusToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrenchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AProposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuitterToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Txtime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtAuteur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmFich = New System.Windows.Forms.Timer(Me.components)
        Me.CartoonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmTime
        '
        Me.tmTime.Interval = 1000
        '
        'ntInc
        '
        Me.ntInc.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ntInc.BalloonTipText = "Double click to change wallpaper"
        Me.ntInc.BalloonTipTitle = "ZapDropBox"
        Me.ntInc.ContextMenuStrip = Me.ContextMenu1
        Me.ntInc.Text = "ZapWallPaper"
        Me.ntInc.Visible = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.BackColor = System.Drawing.SystemColors.Control
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ModeToolStripMenuItem, Me.ToolStripMenuItem2, Me.PlayingSoundToolStripMenuItem, Me.ToolStripMenuItem1, Me.WallpaperPreviousToolStripMenuItem, Me.ChangeWallpaperToolStripMenuItem, Me.PlusToolStripMenuItem1, Me.LanguageToolStripMenuItem, Me.AideToolStripMenuItem, Me.ToolStripMenuItem3, Me.AProposToolStripMenuItem, Me.QuitterToolStripMenuItem2})
        Me.ContextMenu1.Name = "ContextMenu1"
        Me.ContextMenu1.Size = New System.Drawing.Size(176, 248)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.OptionsToolStripMenuItem.Text = "Configuration..."
        '
        'ModeToolStripMenuItem
        '
        Me.ModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullScreenToolStripMenuItem, Me.SpécialToolStripMenuItem, Me.CartoonToolStripMenuItem, Me.DefaultToolStripMenuItem})
        Me.ModeToolStripMenuItem.Name = "ModeToolStripMenuItem"
        Me.ModeToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ModeToolStripMenuItem.Text = "Mode"
        '
        'FullScreenToolStripMenuItem
        '
        Me.FullScreenToolStripMenuItem.Name = "FullScreenToolStripMenuItem"
        Me.FullScreenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FullScreenToolStripMenuItem.Text = "Full screen"
        '
        'SpécialToolStripMenuItem
        '
        Me.SpécialToolStripMenuItem.Name = "SpécialToolStripMenuItem"
        Me.SpécialToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpécialToolStripMenuItem.Text = "Spécial"
        '
        'DefaultToolStripMenuItem
        '
        Me.DefaultToolStripMenuItem.Name = "DefaultToolStripMenuItem"
        Me.DefaultToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DefaultToolStripMenuItem.Text = "Default"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(172, 6)
        '
        'PlayingSoundToolStripMenuItem
        '
        Me.PlayingSoundToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClockToolStripMenuItem, Me.WallpaperToolStripMenuItem})
        Me.PlayingSoundToolStripMenuItem.Name = "PlayingSoundToolStripMenuItem"
        Me.PlayingSoundToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PlayingSoundToolStripMenuItem.Text = "Playing sounds"
        '
        'ClockToolStripMenuItem
        '
        Me.ClockToolStripMenuItem.Name = "ClockToolStripMenuItem"
        Me.ClockToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ClockToolStripMenuItem.Text = "Clock"
        '
        'WallpaperToolStripMenuItem
        '
        Me.WallpaperToolStripMenuItem.Name = "WallpaperToolStripMenuItem"
        Me.WallpaperToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.WallpaperToolStripMenuItem.Text = "Wallpaper"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(172, 6)
        '
        'WallpaperPreviousToolStripMenuItem
        '
        Me.WallpaperPreviousToolStripMenuItem.Name = "WallpaperPreviousToolStripMenuItem"
        Me.WallpaperPreviousToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.WallpaperPreviousToolStripMenuItem.Text = "Wallpaper previous"
        '
        'ChangeWallpaperToolStripMenuItem
        '
        Me.ChangeWallpaperToolStripMenuItem.Name = "ChangeWallpaperToolStripMenuItem"
        Me.ChangeWallpaperToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ChangeWallpaperToolStripMenuItem.Text = "Wallpaper Next"
        '
        'PlusToolStripMenuItem1
        '
        Me.PlusToolStripMenuItem1.Name = "PlusToolStripMenuItem1"
        Me.PlusToolStripMenuItem1.Size = New System.Drawing.Size(172, 6)
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.FrenchToolStripMenuItem})
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.LanguageToolStripMenuItem.Text = "Language"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'FrenchToolStripMenuItem
        '
        Me.FrenchToolStripMenuItem.Name = "FrenchToolStripMenuItem"
        Me.FrenchToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.FrenchToolStripMenuItem.Text = "French"
        '
        'AideToolStripMenuItem
        '
        Me.AideToolStripMenuItem.Name = "AideToolStripMenuItem"
        Me.AideToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.AideToolStripMenuItem.Text = "Help"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(172, 6)
        '
        'AProposToolStripMenuItem
        '
        Me.AProposToolStripMenuItem.Name = "AProposToolStripMenuItem"
        Me.AProposToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.AProposToolStripMenuItem.Text = "About ..."
        '
        'QuitterToolStripMenuItem2
        '
        Me.QuitterToolStripMenuItem2.Name = "QuitterToolStripMenuItem2"
        Me.QuitterToolStripMenuItem2.Size = New System.Drawing.Size(175, 22)
        Me.QuitterToolStripMenuItem2.Text = "Quit"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Txtime, Me.txtAuteur})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 192)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(397, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Txtime
        '
        Me.Txtime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Txtime.Name = "Txtime"
        Me.Txtime.Size = New System.Drawing.Size(0, 17)
        Me.Txtime.Text = "ToolStripStatusLabel1"
        '
        'txtAuteur
        '
        Me.txtAuteur.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.txtAuteur.Name = "txtAuteur"
        Me.txtAuteur.Size = New System.Drawing.Size(382, 17)
        Me.txtAuteur.Spring = True
        Me.txtAuteur.Text = "Author : Paul MARTIN"
        '
        'tmFich
        '
        Me.tmFich.Enabled = True
        Me.tmFich.Interval = 5000
        '
        'CartoonToolStripMenuItem
        '
        Me.CartoonToolStripMenuItem.Name = "CartoonToolStripMenuItem"
        Me.CartoonToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CartoonToolStripMenuItem.Text = "Cartoon"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 214)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZapDropbox"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenu1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmTime As System.Windows.Forms.Timer
    Friend WithEvents ntInc As System.Windows.Forms.NotifyIcon
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Txtime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtAuteur As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlusToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitterToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AProposToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrenchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WallpaperPreviousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeWallpaperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PlayingSoundToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WallpaperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AideToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpécialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFich As System.Windows.Forms.Timer
    Friend WithEvents CartoonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
