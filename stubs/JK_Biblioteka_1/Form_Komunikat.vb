' Stand-in for the maker's library JK_Biblioteka_1 (it can't be had): the modal message window.

Public Module Form_Komunikat_Module

    ''' <summary>
    ''' Shows the text ("|" starts a new line) under the title, with the icon named ICO_Uwaga or
    ''' ICO_Informacja, and an OK button.
    ''' </summary>
    Public Sub Komunikat(ByVal Kolor As String, ByVal Ikona As String, ByVal Tytul As String, ByVal Tekst As String, _
                         ByVal Przycisk1 As String, ByVal Ikona_Przycisk1 As String, ByVal Przycisk2 As String, ByVal Ikona_Przycisk2 As String)

        Using frm_Komunikat As New Form_Komunikat(Ikona, Tytul, Tekst)
            frm_Komunikat.ShowDialog()
        End Using

    End Sub

End Module

Public Class Form_Komunikat
    Inherits Form

    Public Sub New(ByVal Ikona As String, ByVal Tytul As String, ByVal Tekst As String)

        Text = Tytul
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False

        Dim Obraz As New PictureBox With {.Location = New Point(12, 12), .Size = New Size(32, 32), _
            .Image = If(Ikona = "ICO_Informacja", SystemIcons.Information, SystemIcons.Warning).ToBitmap}
        Dim Etykieta As New Label With {.Location = New Point(56, 12), .AutoSize = True, .MaximumSize = New Size(400, 0), _
            .Text = Tekst.Replace("|", vbNewLine)}
        Dim OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Controls.AddRange(New Control() {Obraz, Etykieta, OK})

        OK.Location = New Point(56, Math.Max(44, Etykieta.Bottom) + 12)
        ClientSize = New Size(Math.Max(OK.Right, Etykieta.Right) + 12, OK.Bottom + 12)
        AcceptButton = OK

    End Sub

End Class
