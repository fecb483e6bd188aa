' Stand-in for the maker's library JK_Biblioteka_1 (it can't be had): the configuration window.
' The program has no SQL server, so it shows only the settings of DGV_Par_Dodatkowe.

Public Class Form_Log_Serwer
    Inherits Form

    Private WithEvents DGV As New DataGridView
    Private WithEvents Button_OK As New Button With {.Text = "OK"}
    Private Button_Anuluj As New Button With {.Text = "Anuluj", .DialogResult = DialogResult.Cancel}

    Public Sub New()

        Text = "Konfiguracja"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 200)

        DGV.SetBounds(12, 12, 396, 140)
        DGV.AllowUserToAddRows = False
        DGV.RowHeadersVisible = False
        DGV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DGV.Columns.Add("Parametr", "Parametr")
        DGV.Columns.Add("Wartosc", "Wartość")
        DGV.Columns(0).ReadOnly = True

        ' Each setting with its value from the registry.
        For Each Parametr As String() In DGV_Par_Dodatkowe
            DGV.Rows.Add(Parametr(0), JK_Rejestry.Rejestr_Odczytaj(Parametr(0)))
        Next

        Button_OK.Location = New Point(252, 164)
        Button_Anuluj.Location = New Point(333, 164)
        Controls.AddRange(New Control() {DGV, Button_OK, Button_Anuluj})
        AcceptButton = Button_OK
        CancelButton = Button_Anuluj

    End Sub

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click

        DGV.EndEdit()
        For Each Wiersz As DataGridViewRow In DGV.Rows
            JK_Rejestry.Rejestr_Zapisz(Wiersz.Cells(0).Value, CStr(Wiersz.Cells(1).Value))
        Next

        DialogResult = DialogResult.OK

    End Sub

End Class
