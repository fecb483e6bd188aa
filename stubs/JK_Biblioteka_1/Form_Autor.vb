' Stand-in for the maker's library JK_Biblioteka_1 (it can't be had): the window about the
' author, with the running program's name and version.

Public Class Form_Autor
    Inherits Form

    Public Sub New()

        Text = "O autorze"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 100)

        Dim Etykieta As New Label With {.Location = New Point(12, 12), .AutoSize = True, _
            .Text = _Program.Name & vbNewLine & "ver. " & _Program.Version.ToString}
        Dim Zamknij As New Button With {.Text = "Zamknij", .Location = New Point(213, 65), .DialogResult = DialogResult.OK}
        Controls.AddRange(New Control() {Etykieta, Zamknij})
        AcceptButton = Zamknij

    End Sub

End Class
