''' <summary>
''' Progress of the picture index while Sauvegarder_Configuration reads the folder.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Lang_Message(0)
    End Sub
End Class
