' Stand-in for the maker's library JK_Biblioteka_1 (it can't be had): the program's shared
' settings, the licence check, the settings stamp, mail and the update check.

Public Module JK_Biblioteka

    ' Each item is {registry key, default value}, set by the program before Ustal_Connection.
    Public DGV_Par_Dodatkowe As ArrayList
    Public _Wspolpraca_Z_Optima As Boolean
    Public _Sprawdzac_Wersje As Boolean
    Public _Czy_Jest_SQL As Boolean

    ' The running program (the assembly of the form handed to Ustal_Connection): its name keys
    ' the registry, and its name and version are shown and sent.
    Friend _Program As Reflection.AssemblyName

    ' Serves the update check when the registry holds no address: the version file in stubs/
    ' served on this machine by "python3 -m http.server".
    Private Const Serwer_Aktualizacji As String = "http://127.0.0.1:8000/wersja.txt"

    ''' <summary>
    ''' The program has no SQL server (_Czy_Jest_SQL False), so only its settings are established:
    ''' each key of DGV_Par_Dodatkowe that the registry lacks gets its default.
    ''' </summary>
    Public Sub Ustal_Connection(ByVal Forma As Form)

        _Program = Forma.GetType.Assembly.GetName

        For Each Parametr As String() In DGV_Par_Dodatkowe
            If JK_Rejestry.Rejestr_Odczytaj(Parametr(0)) = "" Then
                JK_Rejestry.Rejestr_Zapisz(Parametr(0), Parametr(1))
            End If
        Next

    End Sub

    ''' <summary>
    ''' The licence check. The maker's licence server can't be had, so it always refuses: demo.
    ''' </summary>
    Public Function JK_Czy_Demo() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Encodes the text (Base64 of its UTF-8 bytes). The program only encodes.
    ''' </summary>
    Public Function JK_Kr(ByVal Tekst As String, ByVal Koduj As Boolean) As String

        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(Tekst))

    End Function

    ''' <summary>
    ''' Hands a new message about the program to the system's mail client; the recipient is left
    ''' to the user.
    ''' </summary>
    Public Sub JK_Wyslij_Poczte()

        Dim Adres As String = "mailto:?subject=" & Uri.EscapeDataString(_Program.Name & " ver." & _Program.Version.ToString)

        Try
            Process.Start(New ProcessStartInfo("xdg-open", Adres) With {.UseShellExecute = False})
        Catch ex As Exception
            Form_Komunikat_Module.Komunikat _
                ("Czerwone", "ICO_Uwaga", "Uwaga", "Nie można uruchomić programu pocztowego!||" & ex.Message, "", "ICO_OK", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Asks the update server for the newest version (one line) and says whether it is newer
    ''' than the running program. The address is the setting "Serwer aktualizacji". The program
    ''' asks on demand only (Cicho False), so the answer is always shown.
    ''' </summary>
    Public Sub JK_Update_Start(ByVal Cicho As Boolean, ByVal Przycisk As TitleButton)

        Dim Adres As String = JK_Rejestry.Rejestr_Odczytaj("Serwer aktualizacji")
        If Adres = "" Then Adres = Serwer_Aktualizacji

        Dim Najnowsza As Version
        Try
            Najnowsza = New Version(New Net.WebClient().DownloadString(Adres).Trim)
        Catch ex As Exception
            Form_Komunikat_Module.Komunikat _
                ("Czerwone", "ICO_Uwaga", "Uwaga", "Nie można sprawdzić aktualizacji!||" & Adres & "||" & ex.Message, "", "ICO_OK", "", "")
            Exit Sub
        End Try

        Dim Tekst As String = If(Najnowsza > _Program.Version, _
            "Jest nowa wersja programu: " & Najnowsza.ToString & "||Twoja wersja: ", "Masz aktualną wersję programu: ")
        Form_Komunikat_Module.Komunikat _
            ("Zielone", "ICO_Informacja", "Informacja", Tekst & _Program.Version.ToString, "", "ICO_OK", "", "")

    End Sub

End Module

''' <summary>
''' The program's settings in the registry, under HKCU\Software\(program name).
''' </summary>
Public Module JK_Rejestry

    Private Function Klucz() As Microsoft.Win32.RegistryKey

        Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\" & _Program.Name)

    End Function

    Public Sub Rejestr_Zapisz(ByVal Nazwa As String, ByVal Wartosc As String)

        Using Rejestr As Microsoft.Win32.RegistryKey = Klucz()
            Rejestr.SetValue(Nazwa, Wartosc)
        End Using

    End Sub

    Public Function Rejestr_Odczytaj(ByVal Nazwa As String) As String

        Using Rejestr As Microsoft.Win32.RegistryKey = Klucz()
            Return CStr(Rejestr.GetValue(Nazwa, ""))
        End Using

    End Function

End Module
