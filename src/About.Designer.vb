<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Programme = New System.Windows.Forms.Label()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.lbl_Auteur = New System.Windows.Forms.Label()
        Me.lbl_Description = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_Programme
        '
        Me.lbl_Programme.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_Programme.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Programme.Name = "lbl_Programme"
        Me.lbl_Programme.Size = New System.Drawing.Size(360, 23)
        Me.lbl_Programme.TabIndex = 0
        '
        'lbl_Version
        '
        Me.lbl_Version.Location = New System.Drawing.Point(12, 36)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(360, 17)
        Me.lbl_Version.TabIndex = 1
        '
        'lbl_Auteur
        '
        Me.lbl_Auteur.Location = New System.Drawing.Point(12, 57)
        Me.lbl_Auteur.Name = "lbl_Auteur"
        Me.lbl_Auteur.Size = New System.Drawing.Size(360, 17)
        Me.lbl_Auteur.TabIndex = 2
        '
        'lbl_Description
        '
        Me.lbl_Description.Location = New System.Drawing.Point(12, 82)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(360, 70)
        Me.lbl_Description.TabIndex = 3
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 161)
        Me.Controls.Add(Me.lbl_Programme)
        Me.Controls.Add(Me.lbl_Version)
        Me.Controls.Add(Me.lbl_Auteur)
        Me.Controls.Add(Me.lbl_Description)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZapDropbox"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Programme As System.Windows.Forms.Label
    Friend WithEvents lbl_Version As System.Windows.Forms.Label
    Friend WithEvents lbl_Auteur As System.Windows.Forms.Label
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
End Class
