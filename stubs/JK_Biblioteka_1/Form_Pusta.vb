' Stand-in for the maker's library JK_Biblioteka_1 (it can't be had): the base form of the
' program's windows, with the title buttons that the program numbers (0 hides a button).

Public Class Form_Pusta
    Inherits Form

    Public _TitleButton_Autor As New TitleButton
    Public _TitleButton_SprawdzAktualizacje As New TitleButton
    Public _TitleButton_Wyslij_Poczte As New TitleButton
    Public _TitleButton_Konfiguracja As New TitleButton
    Public _TitleButton_Pomoc As New TitleButton

End Class

Public Class TitleButton

    Public _Button_Nr As Integer

End Class
