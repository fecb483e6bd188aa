<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's window as a user does: clicks its buttons and answers, from a timer,
''' each window that a click opens.
''' </summary>
Public Class Testy_Form_IOF
    Implements IDisposable

    ''' <summary>
    ''' Matches the key that JK_Rejestry opens, "Software\" plus the program name, for a program
    ''' whose assembly name is JKKonwerterIOFOPT, as the mail and author checks below expect.
    ''' </summary>
    Private Const Klucz As String = "Software\JKKonwerterIOFOPT"
    ''' <summary>
    ''' Each instance gets its own temporary folder; the "N" format makes the Guid 32 hex digits
    ''' with no dashes.
    ''' </summary>
    Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "JK_IOF_" & Guid.NewGuid.ToString("N"))
    Private Okno As Form_IOF

    Public Sub New()
        ' With throwOnMissingSubKey False a missing key is no error, and each case starts with no
        ' settings, so a value such as "Hurtowa" saved by one case never reaches the next; the
        ' shared key and PATH are why parallel runs are disabled.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Klucz, False)
        IO.Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Okno IsNot Nothing Then Okno.Dispose()
        ' The registry key is left here and removed by the next constructor instead.
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Starts the window as the program does, with the settings given as key, value.</summary>
    Private Sub Start(ByVal ParamArray Ustawienia As String())
        ' Settings come in key, value pairs, so an odd count throws at i + 1; they are written
        ' before the window exists, and Ustal_Connection gives a default only to keys that read as
        ' empty, so these values stay.
        Using Rejestr = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Klucz)
            For i = 0 To Ustawienia.Length - 1 Step 2
                Rejestr.SetValue(Ustawienia(i), Ustawienia(i + 1))
            Next
        End Using
        Okno = New Form_IOF
        Okno.Show()
        ' Lets the newly shown window handle its pending messages before the case inspects it.
        Application.DoEvents()
    End Sub

    Private Function Kontrolka(ByVal Nazwa As String) As Control
        ' Searches nested containers too; a name with no match throws at the index (0).
        Return Okno.Controls.Find(Nazwa, True)(0)
    End Function

    Private Function Ustawienie(ByVal Nazwa As String) As String
        Using Rejestr = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Klucz)
            ' Start always creates the key, so OpenSubKey finds it; a missing value comes back as
            ' Nothing.
            Return CStr(Rejestr.GetValue(Nazwa))
        End Using
    End Function

    ''' <summary>
    ''' Clicks the button (or toolbar button) while a timer answers, in order, each window that
    ''' opens; returns each window's title and texts. A window beyond the answers, or one whose
    ''' answer fails, is cancelled.
    ''' </summary>
    Private Function Klik(ByVal Nazwa As String, ByVal ParamArray Odpowiedzi As Action(Of Form)()) As List(Of String)
        Dim Okna As New List(Of String)
        Dim Blad As Exception = Nothing
        ' The main window starts as known, so only windows opened by the click are answered.
        Dim Znane As New List(Of Form) From {Okno}
        ' A Windows Forms timer ticks on the UI thread from whatever message loop is running,
        ' including that of a modal window the click is blocked in; that is how the answers reach
        ' it.
        Using Zegar As New Timer With {.Interval = 100}
            AddHandler Zegar.Tick, _
                Sub()
                    ' ToList takes a snapshot before Znane changes; a window not yet visible is
                    ' left for a later tick.
                    For Each Nowe As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible And Not Znane.Contains(f)).ToList
                        Znane.Add(Nowe)
                        Okna.Add(Nowe.Text & ": " & Teksty(Nowe))
                        ' The nth window gets the nth answer; e.g. Klik(name, OK) meeting two
                        ' windows answers the second with Anuluj, and the count check then fails.
                        Dim Odpowiedz As Action(Of Form) = If(Okna.Count > Odpowiedzi.Length, Anuluj, Odpowiedzi(Okna.Count - 1))
                        ' Queued rather than run in the Tick handler, so the handler finishes
                        ' first and any window the answer opens is seen by a later tick.
                        Nowe.BeginInvoke(Sub()
                                             Try
                                                 Odpowiedz(Nowe)
                                             Catch ex As Exception
                                                 Blad = ex
                                                 ' Cancelling ends the window's modal loop so the
                                                 ' click can return; only the last error is kept, and
                                                 ' it is thrown at the end.
                                                 Anuluj(Nowe)
                                             End Try
                                         End Sub)
                    Next
                End Sub
            Zegar.Start()
            If Okno.Controls.Find(Nazwa, True).Length > 0 Then
                CType(Kontrolka(Nazwa), Button).PerformClick()
            Else
                ' Toolbar items are not controls, so a name not found among the controls is looked
                ' up in the items of TS_Biblioteka.
                CType(Kontrolka("TS_Biblioteka"), ToolStrip).Items(Nazwa).PerformClick()
            End If
        End Using
        If Blad IsNot Nothing Then Throw Blad
        ' Exactly one window per answer must have opened: a missing or extra window fails the
        ' case.
        Assert.Equal(Odpowiedzi.Length, Okna.Count)
        Return Okna
    End Function

    Private Function Teksty(ByVal Kontener As Control) As String
        Return String.Join(" ", Kontener.Controls.Cast(Of Control).Select(Function(k) If(TypeOf k Is Label, k.Text, Teksty(k))).Where(Function(t) t <> ""))
    End Function

    ' Answers: the window's default button (OK, Zamknij, Open, Save), Cancel, or a file name.
    Private ReadOnly OK As Action(Of Form) = Sub(f) CType(f.AcceptButton, Button).PerformClick()
    ''' <summary>
    ''' Setting DialogResult on a modal window closes it.
    ''' </summary>
    Private ReadOnly Anuluj As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel

    Private Function Plik(ByVal Sciezka As String) As Action(Of Form)
        Return Sub(f)
                   ' Types the path into the first editable plain ComboBox on the window and
                   ' accepts it; with no such box First throws, and Klik turns that into a cancel
                   ' and a failure.
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) And c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = Sciezka
                   OK(f)
               End Sub
    End Function

    ''' <summary>
    ''' Writes an IOF file of products 1 to Ile, each with Polish and English texts, unit and
    ''' category (none when not Full), a price and two photos; returns its path.
    ''' </summary>
    Private Function IOF(ByVal Ile As Integer, Optional ByVal Full As Boolean = True) As String
        ' The name carries both arguments, e.g. "iof2True.xml", so calling IOF(1) twice rewrites
        ' and returns the same path.
        Dim Sciezka = IO.Path.Combine(Folder, "iof" & Ile & Full & ".xml")
        IO.Directory.CreateDirectory(Folder & "/zrodlo")
        Dim Produkty As New Text.StringBuilder
        For i = 1 To Ile
            ' The same file URI serves as the large image and the icon, so each product gives two
            ' photos.
            Dim Foto = New Uri(Folder & "/zrodlo/" & i & ".jpg").AbsoluteUri
            ' Each photo holds "foto i", so a copy can be recognised by its content.
            IO.File.WriteAllText(Folder & "/zrodlo/" & i & ".jpg", "foto " & i)
            ' Without Full, both embedded Nothing values add no category element.
            Produkty.Append(<product id=<%= i %> code_producer=<%= "P" & i %>>
                                <%= If(Full, <category id="7" name="Dom/Kuchnia" xml:lang="pol"/>, Nothing) %>
                                <%= If(Full, <category id="7" name="/Home/Kitchen" xml:lang="eng"/>, Nothing) %>
                                <unit id="1" name="szt." xml:lang="pol"/><unit id="1" name="pcs" xml:lang="eng"/>
                                <description>
                                    <name xml:lang="pol">Kubek <%= i %></name><name xml:lang="eng">Mug <%= i %></name>
                                    <short_desc xml:lang="pol">Krótki <%= i %></short_desc><short_desc xml:lang="eng">Short <%= i %></short_desc>
                                    <long_desc xml:lang="pol">Opis <%= i %></long_desc><long_desc xml:lang="eng">Description <%= i %></long_desc>
                                </description>
                                <price net="12.50" vat="23"/>
                                <images><large><image url=<%= Foto %>/></large><icons><icon url=<%= Foto %>/></icons></images>
                            </product>.ToString)
        Next
        IO.File.WriteAllText(Sciezka, "<offer><products>" & Produkty.ToString & "</products></offer>")
        Return Sciezka
    End Function

    ''' <summary>Chooses the IOF file and the target, types the prefix and converts.</summary>
    Private Function Konwertuj(ByVal XML As String, ByVal XLS As String, ByVal ParamArray Odpowiedzi As Action(Of Form)()) As List(Of String)
        ' Each choice expects exactly one window, the file dialog; the answers given go to the
        ' windows the conversion opens.
        Klik("Button_OpenXML", Plik(XML))
        Klik("ButtonSaveAsXLS", Plik(XLS))
        ' This prefix shows up in the first cell as e.g. "ABC_2".
        Kontrolka("TextBox1").Text = "ABC"
        Return Klik("ButtonKonwertuj", Odpowiedzi)
    End Function

    ''' <summary>The saved sheet's rows, the header first, a row a line, its 19 cells joined by "|".</summary>
    Private Function Wiersze(ByVal XLS As String) As String()
        Using Strumien As New IO.FileStream(XLS, IO.FileMode.Open)
            Dim Arkusz = New NPOI.HSSF.UserModel.HSSFWorkbook(Strumien).GetSheetAt(0)
            ' LastRowNum is the zero-based last index, hence the + 1; a missing cell is Nothing
            ' and joins as empty, giving the runs of "|" in the expected rows.
            Return Enumerable.Range(0, Arkusz.LastRowNum + 1).Select(Function(w) _
                String.Join("|", Enumerable.Range(0, 19).Select(Function(k) Arkusz.GetRow(w).GetCell(k)))).ToArray
        End Using
    End Function

    <Fact>
    Public Sub Start_otwiera_okno_demo_i_ustala_ustawienia()
        Start()

        ' JK_Czy_Demo always returns True, and the title is expected to carry the demo mark after
        ' two spaces.
        Assert.Matches("^Konwerter IOF do OPT \[ver\.1\.0\.0\.0\]  wersja demo$", Okno.Text)
        Assert.NotNull(CType(Kontrolka("ButtonKonwertuj"), Button).BackgroundImage)
        ' The key was deleted, so these are the defaults filled in for missing settings.
        Assert.Equal("Detaliczna", Ustawienie("Cena"))
        Assert.Equal("c:\foto", Ustawienie("Gdzie zapisać foto"))
        Assert.NotEmpty(Ustawienie("Parametry2"))
    End Sub

    <Fact>
    Public Sub Konwersja_zapisuje_towary_po_polsku_i_pobiera_foto()
        Start("Gdzie zapisać foto", Folder & "/foto")
        ' The photo folder must exist, as the missing-folder case below shows.
        IO.Directory.CreateDirectory(Folder & "/foto")

        Dim Okna = Konwertuj(IOF(2), Folder & "/wynik.xls", OK)

        Assert.Equal("Informacja: Konwersja pliku zakończona.", Okna(0))
        Dim Arkusz = Wiersze(Folder & "/wynik.xls")
        Assert.Equal(3, Arkusz.Length)
        Assert.EndsWith("|Cena Detaliczna", Arkusz(0))
        Assert.Equal("ABC_2|[P2] Krótki 2" & vbNewLine & "Kubek 2|szt.|szt.|1|TP|||\Dom\Kuchnia|0|0|23|23|2|2||Opis 2|0|12.50", Arkusz(2))
        ' Two products with two photos each give 4 files.
        Assert.Equal(4, IO.Directory.GetFiles(Folder & "/foto").Length)
        Assert.Equal("foto 2", IO.File.ReadAllText(Folder & "/foto/ICON_" & New Uri(Folder & "/zrodlo/2.jpg").AbsoluteUri.Replace("/", "_").Replace(":", "")))

        ' A photo that can't be downloaded fails the conversion and gives the window back.
        Dim Zrodlo = IOF(1)
        ' The file is written first and its photo deleted afterwards, so only the download step
        ' fails.
        IO.File.Delete(Folder & "/zrodlo/1.jpg")
        Assert.StartsWith("Uwaga: Nie można zapisac pliku", Konwertuj(Zrodlo, Folder & "/blad.xls", OK)(0))
        Assert.True(Kontrolka("Panel_Glowny").Enabled)
        Assert.False(IO.File.Exists(Folder & "/blad.xls"))
    End Sub

    <Fact>
    Public Sub Konwersja_po_angielsku_bez_foto()
        Start("Gdzie zapisać foto", Folder & "/foto")
        CType(Kontrolka("ComboBox1"), ComboBox).SelectedItem = "Angielski"
        CType(Kontrolka("CheckBox_Foto"), CheckBox).Checked = False

        Konwertuj(IOF(1), Folder & "/wynik.xls", OK)

        Assert.Equal("ABC_1|[P1] Short 1" & vbNewLine & "Mug 1|pcs|pcs|1|TP|||\Home\Kitchen|0|0|23|23|2|2||Description 1|0|12.50", Wiersze(Folder & "/wynik.xls")(1))
        ' With photos off the photo folder is never created.
        Assert.False(IO.Directory.Exists(Folder & "/foto"))
    End Sub

    <Fact>
    Public Sub Konwersja_demo_konczy_po_10_towarach()
        Start()
        CType(Kontrolka("CheckBox_Foto"), CheckBox).Checked = False

        Dim Okna = Konwertuj(IOF(11), Folder & "/wynik.xls", OK, OK)

        Assert.StartsWith("O autorze: JKKonwerterIOFOPT", Okna(0))
        Assert.StartsWith("Informacja: Wersja DEMO!", Okna(1))
        ' The header plus 10 of the 11 products.
        Assert.Equal(11, Wiersze(Folder & "/wynik.xls").Length)
    End Sub

    <Fact>
    Public Sub Konwersja_wymaga_folderu_foto_i_przedrostka()
        ' This folder is never created.
        Start("Gdzie zapisać foto", Folder & "/brak")

        Assert.Contains("Brak folderu foto!", Konwertuj(IOF(1), Folder & "/wynik.xls", OK)(0))
        CType(Kontrolka("CheckBox_Foto"), CheckBox).Checked = False
        Kontrolka("TextBox1").Text = ""
        Assert.Equal("Uwaga: Brak przedrostka KODU!", Klik("ButtonKonwertuj", OK)(0))
        Assert.False(IO.File.Exists(Folder & "/wynik.xls"))
    End Sub

    <Fact>
    Public Sub Wybor_XML_przyjmuje_tylko_plik_FULL()
        Start()

        ' Window 0 is the file dialog, so the message is window 1.
        Assert.Equal("Uwaga: To NIE JEST wersja FULL!", Klik("Button_OpenXML", Plik(IOF(1, False)), OK)(1))
        Assert.Equal("Nie wybrano pliku!", Kontrolka("LabelXML").Text)
        Klik("Button_OpenXML", Plik(IOF(1)))
        Assert.Equal(IOF(1), Kontrolka("LabelXML").Text)

        IO.File.WriteAllText(Folder & "/zly.xml", "<offer><products>")
        Assert.StartsWith("Uwaga: Nie można otworzyć pliku", Klik("Button_OpenXML", Plik(Folder & "/zly.xml"), OK)(1))
        Assert.Equal("Nie wybrano pliku!", Kontrolka("LabelXML").Text)
    End Sub

    <Fact>
    Public Sub Wybor_XLS_kasuje_istniejacy_plik_a_Anuluj_wylacza_konwersje()
        Start()
        IO.File.WriteAllText(Folder & "/wynik.xls", "stary")

        Klik("Button_OpenXML", Plik(IOF(1)))
        Klik("ButtonSaveAsXLS", Plik(Folder & "/wynik.xls"), OK)
        Assert.False(IO.File.Exists(Folder & "/wynik.xls"))
        Assert.Equal(Folder & "/wynik.xls", Kontrolka("LabelXLS").Text)
        Assert.True(Kontrolka("ButtonKonwertuj").Enabled)
        ' Cancelling the XML choice turns conversion off again.
        Klik("Button_OpenXML", Anuluj)
        Assert.False(Kontrolka("ButtonKonwertuj").Enabled)
    End Sub

    <Fact>
    Public Sub Konfiguracja_pokazuje_i_zapisuje_ustawienia()
        Start()
        Dim Pokazane As String() = Nothing

        Dim Okna = Klik("TSB_Konfiguracja", _
            Sub(f)
                Dim Tabela = f.Controls.OfType(Of DataGridView).Single
                Pokazane = Tabela.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells(0).Value) & "=" & CStr(w.Cells(1).Value)).ToArray
                ' Row 0 is Cena, the first setting shown; the OK handler writes every row back to
                ' the registry.
                Tabela.Rows(0).Cells(1).Value = "Hurtowa"
                OK(f)
            End Sub, OK)

        Assert.Equal({"Cena=Detaliczna", "Gdzie zapisać foto=c:\foto"}, Pokazane)
        Assert.Contains("uruchom ponownie", Okna(1))
        Assert.Equal("Hurtowa", Ustawienie("Cena"))
    End Sub

    <Fact>
    Public Sub Poczta_przekazuje_wiadomosc_programowi_pocztowemu()
        Dim Zapis = Folder & "/mailto.txt"
        ' A script named xdg-open that writes its first argument to Zapis; placed first in PATH,
        ' it is the one JK_Wyslij_Poczte starts without the shell.
        IO.File.WriteAllText(Folder & "/xdg-open", "#!/bin/sh" & vbLf & "echo ""$1"" > " & Zapis & vbLf)
        Process.Start("chmod", "+x " & Folder & "/xdg-open").WaitForExit()
        Dim Sciezki = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Sciezki)
        Try
            Start()
            ' No answers: the mail step must open no window, such as its error message.
            Klik("TSB_Poczta")
            ' The script runs apart from the window, so the case waits up to 10000 ms for its
            ' output.
            Threading.SpinWait.SpinUntil(Function() IO.File.Exists(Zapis) AndAlso New IO.FileInfo(Zapis).Length > 0, 10000)
        Finally
            Environment.SetEnvironmentVariable("PATH", Sciezki)
        End Try

        ' Uri.EscapeDataString turns the space before "ver." into %20.
        Assert.StartsWith("mailto:?subject=JKKonwerterIOFOPT%20ver.1.0.0.0", IO.File.ReadAllText(Zapis))
    End Sub

    <Fact>
    Public Sub Aktualizacja_mowi_o_nowszej_wersji()
        IO.File.WriteAllText(Folder & "/wersja.txt", "99.0.0.0" & vbLf)
        Start("Serwer aktualizacji", New Uri(Folder & "/wersja.txt").AbsoluteUri)

        Assert.StartsWith("Informacja: Jest nowa wersja programu: 99.0.0.0", Klik("TSB_Aktualizacja", OK)(0))
    End Sub

    <Fact>
    Public Sub Autor_pokazuje_nazwe_i_wersje_programu()
        Start()

        Assert.Equal("O autorze: JKKonwerterIOFOPT" & vbNewLine & "ver. 1.0.0.0", Klik("TSB_Autor", OK)(0))
    End Sub

End Class
