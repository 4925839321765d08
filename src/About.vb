''' <summary>
''' Program, version, author and description, in the current language.
''' </summary>
Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ZapDropbox - " & Lang_Form3(4)
        lbl_Programme.Text = My.Application.Info.ProductName
        lbl_Version.Text = Lang_Message(2) & " : " & My.Application.Info.Version.ToString()
        ' Form3's status bar names the author after its ":".
        lbl_Auteur.Text = Lang_Message(1) & " " & Mid(Form3.txtAuteur.Text, InStr(Form3.txtAuteur.Text, ":"))
        lbl_Description.Text = Lang_Message(4)
    End Sub
End Class
