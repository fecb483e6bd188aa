' Converts an IOF product XML file into an Excel sheet and can also download the product photos
' into a local folder. The user first picks the XML file, which is loaded into _dokXML and checked
' for a category element against CheckBox1. The user then picks the output path, and the convert
' button is enabled only when both choices have succeeded. Conversion opens a workbook template in
' a hidden Excel instance and walks the XML recursively. Each product element becomes one row, and
' the workbook is then saved under the chosen path. The walkers share the Przerwac stop flag and
' the IlePoz row counter.
Imports JK_Biblioteka_1

Public Class Form_IOF
    Inherits JK_Biblioteka_1.Form_Pusta

    Private _load As Boolean = True

    Private demo As Boolean
    ''' <summary>
    ''' Keeps the last document loaded by Button_OpenXML_Click for ButtonKonwertuj_Click to walk,
    ''' even when that file was then rejected by the category check.
    ''' </summary>
    Private _dokXML As New System.Xml.XmlDocument
    Private Zapisz_Jako As String = ""

    ''' <summary>
    ''' The convert button is enabled only while both of these are True, and each file dialog clears
    ''' its own flag before asking.
    ''' </summary>
    Private plikXML As Boolean = False
    Private plikXLS As Boolean = False

    ''' <summary>
    ''' Both are set only inside ButtonKonwertuj_Click. ZapiszProdukt writes its cells through
    ''' sheet, so it must not run outside a conversion.
    ''' </summary>
    Dim excel_app As Microsoft.Office.Interop.Excel.Application
    Dim sheet As Microsoft.Office.Interop.Excel.Worksheet


    ''' <summary>
    ''' Counts products seen in the current conversion. Product n is written to row n+1, which
    ''' leaves row 1 for the template's header row.
    ''' </summary>
    Dim IlePoz As Integer = 0
    ''' <summary>
    ''' Shared stop flag checked before every child in each recursive walk. SprawdzCzyFULL sets it
    ''' on finding a category, and ZapiszProdukt sets it when the demo limit is passed.
    ''' </summary>
    Dim Przerwac As Boolean = False
    Dim WersjaFULL As Boolean = False

    ''' <summary>
    ''' Compared with the upper-cased xml:lang attributes, so "pol" in the file matches "POL". It is
    ''' set from ComboBox1 when conversion starts.
    ''' </summary>
    Dim Jezyk As String = "POL"

    ''' <summary>
    ''' Photo target folder, read once at load. SciezkaFoto resolves every downloaded file name
    ''' against it.
    ''' </summary>
    Dim folder As String = ""

    Public Sub New()
        MyBase.New()

        ' To wywołanie jest wymagane przez projektanta.
        InitializeComponent()

        ' Dodaj dowolny kod inicjujący po wywołaniu funkcji InitializeComponent().
        DGV_Par_Dodatkowe = New ArrayList
        ' Name/value pairs whose names are the same keys later read back with Rejestr_Odczytaj for
        ' the price header and the photo folder.
        DGV_Par_Dodatkowe.Add(New String() {"Cena", "Detaliczna"})
        DGV_Par_Dodatkowe.Add(New String() {"Gdzie zapisać foto", "c:\foto"})


        _TitleButton_Autor._Button_Nr = 0
        _TitleButton_SprawdzAktualizacje._Button_Nr = 0


        _TitleButton_Wyslij_Poczte._Button_Nr = 0
        _TitleButton_Konfiguracja._Button_Nr = 0


        _TitleButton_Pomoc._Button_Nr = 0

        _Wspolpraca_Z_Optima = False

        _Sprawdzac_Wersje = False

        _Czy_Jest_SQL = False
        Ustal_Connection(Me)        ' Ustal wartosci CONNECTION

    End Sub

    Private Sub Form_IOF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Read once per load. A True value caps each conversion at 10 written products.
        demo = JK_Czy_Demo()

        JK_Rejestry.Rejestr_Zapisz("Parametry2", JK_Kr(JK_Kr(Now.ToString & 12345, True), True))

        Me.Text = "Konwerter IOF do OPT " & _
            "[ver." & My.Application.Info.Version.ToString & "]" & _
            IIf(demo, "  wersja demo", "")

        ComboBox1.Text = "Polski"

        ' Appends a backslash unless InStrRev places the last backslash at position 1, so
        ' "c:\foto" becomes "c:\foto\".
        folder = JK_Rejestry.Rejestr_Odczytaj("Gdzie zapisać foto") & IIf(InStrRev(JK_Rejestry.Rejestr_Odczytaj("Gdzie zapisać foto"), "\") <> 1, "\", "")

    End Sub

    Private Sub TSB_Konfiguracja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Konfiguracja.Click

        Dim frm_Log_Serwer As New JK_Biblioteka_1.Form_Log_Serwer
        frm_Log_Serwer.ShowDialog(Me)

        ' Tells the user the new settings take effect only after the application is restarted.
        JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
            ("Czerwone", "ICO_Uwaga", "Uwaga", "Aby zmiany zostały wprowadzone uruchom ponownie aplikację!", "", "ICO_OK", "", "")

    End Sub

    Private Sub TSB_Poczta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Poczta.Click

        JK_Wyslij_Poczte()

    End Sub

    Private Sub TSB_Aktualizacja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Aktualizacja.Click

        JK_Update_Start(False, _TitleButton_SprawdzAktualizacje)

    End Sub

    Private Sub TSB_Autor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSB_Autor.Click

        Dim frm_Autor As New JK_Biblioteka_1.Form_Autor

        frm_Autor.ShowDialog(Me)

    End Sub

    Private Sub Button_OpenXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OpenXML.Click

        Dim openFileDialog1 As New OpenFileDialog

        openFileDialog1.Filter = "IOF XML|*.xml"
        ' The preset "*.xml" acts as a marker: OK with the name unchanged means no real file was
        ' typed, and the loop shows the dialog again.
        openFileDialog1.FileName = "*.xml"
        openFileDialog1.Multiselect = False
        openFileDialog1.Title = "Otwórz plik XML"


        ' Cleared first so that conversion stays disabled until this file passes the checks
        ' below.
        plikXML = False
        ' Cleared first so that conversion stays disabled until this file passes the checks below.
        ButtonKonwertuj.Enabled = False

        LabelXML.Text = "Nie wybrano pliku!"
        TSL_Status2.Text = "Otwieranie pliku XML..."
        Me.Refresh()

        Do While True
            If openFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If openFileDialog1.FileName <> "*.xml" Then
                    ' With no resolver, Load does not fetch external resources such as DTDs
                    ' referenced by the file.
                    _dokXML.XmlResolver = Nothing
                    Try
                        _dokXML.Load(openFileDialog1.FileName)
                    Catch exx As Exception
                        JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                            ("Czerwone", "ICO_Uwaga", "Uwaga", "Nie można otworzyć pliku:||" & openFileDialog1.FileName, "", "ICO_OK", "", "")
                        ' On a load failure the loop ends with plikXML still False, so conversion
                        ' stays disabled.
                        Exit Do
                    End Try


                    ' Reset before the scan, because a True value afterwards is the only sign that
                    ' a category element was found.
                    Przerwac = False

                    For Each node As Xml.XmlNode In _dokXML.ChildNodes
                        If Przerwac Then Exit For
                        If node.HasChildNodes = True Then
                            SprawdzCzyFULL(node)
                        End If
                    Next

                    ' A checked CheckBox1 requires at least one category element, and an unchecked
                    ' one requires none. On a mismatch the method returns with the label still
                    ' saying no file was chosen.
                    If CheckBox1.Checked = True Then
                        If Przerwac = False Then
                            JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                                ("Czerwone", "ICO_Uwaga", "Uwaga", "To NIE JEST wersja FULL!", "", "ICO_OK", "", "")
                            TSL_Status2.Text = ""
                            Me.Refresh()
                            Exit Sub
                        End If
                    Else
                        If Przerwac Then
                            JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                                ("Czerwone", "ICO_Uwaga", "Uwaga", "To JEST wersja FULL!", "", "ICO_OK", "", "")
                            TSL_Status2.Text = ""
                            Me.Refresh()
                            Exit Sub
                        End If

                    End If

                    LabelXML.Text = openFileDialog1.FileName


                    plikXML = True

                    ' The convert button is enabled only if an output path was already chosen.
                    ButtonKonwertuj.Enabled = plikXLS And plikXML

                    Exit Do
                End If
            Else

                ' Cancelling the dialog leaves conversion disabled.
                ButtonKonwertuj.Enabled = False

                Exit Do
            End If
        Loop

        TSL_Status2.Text = ""
        Me.Refresh()

    End Sub

    Private Sub ButtonSaveAsXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveAsXLS.Click

        Dim saveFileDialog1 As New SaveFileDialog

        saveFileDialog1.Filter = "Excel XLS|*.xls"
        saveFileDialog1.FileName = "*.xls"
        saveFileDialog1.Title = "Zapisz jako XLS"

        plikXLS = False
        ButtonKonwertuj.Enabled = False

        LabelXLS.Text = "Nie wybrano pliku!"

        Do While True
            If saveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If saveFileDialog1.FileName <> "*.xls" Then

                    ' An existing file is deleted as soon as it is chosen, so the path is free
                    ' when the workbook is saved under it at the end of conversion. If the
                    ' deletion fails, the loop ends without setting plikXLS.
                    If FileIO.FileSystem.FileExists(saveFileDialog1.FileName) = True Then

                        Try
                            FileIO.FileSystem.DeleteFile(saveFileDialog1.FileName)
                        Catch exx As Exception
                            JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                                ("Czerwone", "ICO_Uwaga", "Uwaga", "Nie można skasować pliku:||" & saveFileDialog1.FileName & "||Może jest uzywany, jeśli tak to zamknij go.", "", "ICO_OK", "", "")
                            Exit Do
                        End Try


                    End If

                    ' Stored for myBook.Close, which saves the converted workbook under this name.
                    Zapisz_Jako = saveFileDialog1.FileName
                    LabelXLS.Text = saveFileDialog1.FileName


                    plikXLS = True

                    ButtonKonwertuj.Enabled = plikXLS And plikXML

                    Exit Do
                End If
            Else

                ButtonKonwertuj.Enabled = False

                Exit Do
            End If
        Loop

    End Sub

    Private Sub ButtonKonwertuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKonwertuj.Click


        ' The photo folder is checked only when photos are requested, and before Excel is started.
        If CheckBox_Foto.Checked = True Then

            If FileIO.FileSystem.DirectoryExists(folder) = False Then
                JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                    ("Czerwone", "ICO_Uwaga", "Uwaga", "Brak folderu foto!||" & folder & "||Sprawdź konfigurację!", "", "ICO_OK", "", "")
                TSL_Status2.Text = ""
                Me.Refresh()
                Exit Sub
            End If

        End If


        ' Any other combo text keeps the previous Jezyk value.
        Select Case ComboBox1.Text
            Case "Polski"
                Jezyk = "POL"
            Case "Angielski"
                Jezyk = "ENG"
        End Select


        ' Cleared here so that after the walk a True value can only mean the demo limit was
        ' reached.
        Przerwac = False

        IlePoz = 0

        TSL_Status2.Text = "Konwersja pliku..."
        Me.Refresh()


        ' The prefix is required because ZapiszProdukt builds column 1 as prefix plus "_" plus the
        ' product ID.
        If TextBox1.Text = "" Then

            JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                ("Czerwone", "ICO_Uwaga", "Uwaga", "Brak przedrostka KODU!", "", "ICO_OK", "", "")

            TSL_Status2.Text = ""
            Me.Refresh()
            Exit Sub
        End If


        ' pobierz plik dll_optima


        Panel_Glowny.Enabled = False


        ' Excel stays hidden and is quit at the end whether the conversion succeeded or failed.
        excel_app = New Microsoft.Office.Interop.Excel.Application
        excel_app.Visible = False

        ' The file in the application folder is opened as the workbook template, and only its
        ' first sheet is filled.
        Dim myBook As Microsoft.Office.Interop.Excel.Workbook = excel_app.Workbooks.Open _
       (My.Application.Info.DirectoryPath & "\Konwerter_IOF_OPT1.dll")


        sheet = myBook.Sheets(1)

        ' Column 19 receives the net price, so its header names the price type read from the
        ' registry.
        sheet.Cells(1, 19) = "Cena " & JK_Rejestry.Rejestr_Odczytaj("Cena").ToString.Trim

        Try

            ' Any exception thrown during the walk, including a failed photo download, goes to the
            ' Catch below, which closes the workbook unsaved.
            For Each node As Xml.XmlNode In _dokXML.ChildNodes
                If Przerwac Then Exit For
                If node.HasChildNodes = True Then
                    SzukajProduktow(node)
                End If
            Next

            ' Saving happens through Close with the chosen path, which also releases the workbook
            ' before Excel quits.
            myBook.Close(True, Zapisz_Jako)

            ' Przerwac is True here only through the demo limit in ZapiszProdukt.
            If Przerwac Then
                JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                    ("Zielone", "ICO_Informacja", "Informacja", "Wersja DEMO!||Przekonwertowano 10 pierwszych towarów.||Konwersja pliku zakończona.", "", "ICO_OK", "", "")
            Else
                JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                    ("Zielone", "ICO_Informacja", "Informacja", "Konwersja pliku zakończona.", "", "ICO_OK", "", "")
            End If

        Catch ex As Exception
            ' Closes without saving, so a failed conversion writes no output file.
            myBook.Close(False)

            JK_Biblioteka_1.Form_Komunikat_Module.Komunikat _
                ("Czerwone", "ICO_Uwaga", "Uwaga", "Nie można zapisac pliku:||" & Zapisz_Jako & "||Może jest uzywany, jeśli tak to zamknij go i spróbuj ponownie.", "", "ICO_OK", "", "")

        End Try


        excel_app.Quit()
        excel_app = Nothing

        Panel_Glowny.Enabled = True
        ' Disabled after each run, so a file has to be chosen again before the next conversion.
        ButtonKonwertuj.Enabled = False
        TSL_Status2.Text = ""
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Depth-first search for elements named exactly "product", matched case-sensitively. A
    ''' product's own children are never searched further, so nested products are skipped.
    ''' </summary>
    Private Sub SzukajProduktow(ByVal inXmlNode As Xml.XmlNode)

        If inXmlNode.Name = "product" Then
            ZapiszProdukt(inXmlNode)
        Else
            If inXmlNode.HasChildNodes = True Then
                For Each node As Xml.XmlNode In inXmlNode.ChildNodes
                    If Przerwac Then Exit For
                    SzukajProduktow(node)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stops the whole scan at the first element named exactly "category", wherever it sits in the
    ''' tree.
    ''' </summary>
    Private Sub SprawdzCzyFULL(ByVal inXmlNode As Xml.XmlNode)

        If inXmlNode.Name = "category" Then
            WersjaFULL = True
            Przerwac = True
        Else
            If inXmlNode.HasChildNodes = True Then
                For Each node As Xml.XmlNode In inXmlNode.ChildNodes
                    If Przerwac Then Exit For
                    SprawdzCzyFULL(node)
                Next
            End If
        End If

    End Sub


    ''' <summary>
    ''' Writes one product into row IlePoz+1, pulling values from the product's attributes and from
    ''' its direct children.
    ''' </summary>
    Private Sub ZapiszProdukt(ByVal inXmlNode As Xml.XmlNode)

        Dim nazwa As String
        Dim opis_dlugi As String

        Dim opis_krotki As String

        ' Counted before the demo check, so the 11th product in demo mode raises IlePoz to 11 but
        ' writes no cells.
        IlePoz += 1

        ' In demo mode, reaching the 11th product sets Przerwac and stops every active walk.
        ' Form_Autor is shown once before returning.
        If demo And IlePoz > 10 Then
            Przerwac = True



            Dim frm_Autor As New JK_Biblioteka_1.Form_Autor
            frm_Autor.ShowDialog(Me)

            Exit Sub
        End If

        TSL_Status2.Text = "Konwersja pliku... (towar " & IlePoz & ")"
        Me.Refresh()


        ' Cells are written only when CheckBox1 is checked. Otherwise the product is counted and
        ' its row stays empty.
        If CheckBox1.Checked = True Then

            ' tworze towar

            ' pobieram dane

            Dim CODE As String = ""

            For Each attrib1 As Xml.XmlAttribute In inXmlNode.Attributes
                Select Case attrib1.Name.ToString.ToUpper
                    Case "ID"

                        ' For example, prefix "AB" and ID "15" give "AB_15". Attribute names are
                        ' upper-cased before comparison, so "id" also matches.
                        sheet.Cells(1 + IlePoz, 1) = TextBox1.Text & "_" & attrib1.Value.ToString

                    Case "CODE_PRODUCER"

                        CODE = attrib1.Value.ToString

                End Select
            Next

            sheet.Cells(1 + IlePoz, 6) = "TP"

            sheet.Cells(1 + IlePoz, 10) = 0 ' Ilosc miarowa
            sheet.Cells(1 + IlePoz, 11) = 0 ' Ilosc miarowa

            sheet.Cells(1 + IlePoz, 18) = 0 ' nie rozliczaj magazynu

            ' Children with content are handled in the first branch (descriptions and images).
            ' Empty ones, which carry only attributes, are handled in the Else branch (category,
            ' unit and price).
            For Each node1 As Xml.XmlNode In inXmlNode.ChildNodes

                If node1.HasChildNodes = True Then

                    Select Case node1.Name.ToString.ToUpper
                        Case "DESCRIPTION"

                            ' Reset for each description block because SzukajElementowProduktow
                            ' appends to these ByRef strings.
                            nazwa = ""
                            opis_dlugi = ""
                            opis_krotki = ""
                            SzukajElementowProduktow(node1, nazwa, opis_dlugi, opis_krotki)
                            ' For example, CODE "X1", short "Mały" and name "Kubek" give "[X1] Mały"
                            ' plus a line break plus "Kubek".
                            sheet.Cells(1 + IlePoz, 2) = "[" & CODE & "] " & opis_krotki & vbNewLine & nazwa
                            sheet.Cells(1 + IlePoz, 17) = opis_dlugi

                        Case "IMAGES"

                            If CheckBox_Foto.Checked = True Then
                                SzukajFotekProduktow(node1)
                            End If

                    End Select
                Else
                    Select Case node1.Name.ToString.ToUpper
                        Case "CATEGORY"

                            Dim wartosc As String = ""
                            Dim spr_lang As Boolean = False

                            For Each attrib1 As Xml.XmlAttribute In node1.Attributes
                                Select Case attrib1.Name.ToString.ToUpper
                                    Case "NAME"

                                        ' Slashes become backslashes and a leading backslash is
                                        ' added if missing, so "Dom/Kuchnia" becomes
                                        ' "\Dom\Kuchnia".
                                        wartosc = IIf(Mid(Replace(attrib1.Value.ToString, "/", "\"), 1, 1) <> "\", "\", "") & Replace(attrib1.Value.ToString, "/", "\")

                                    Case "XML:LANG"

                                        If attrib1.Value.ToString.ToUpper = Jezyk Then spr_lang = True


                                End Select
                            Next

                            ' The value is written only when the element's xml:lang matches Jezyk.
                            ' Without a matching language the cell is left as the template has it.
                            If spr_lang Then
                                sheet.Cells(1 + IlePoz, 9) = wartosc
                            End If

                        Case "UNIT"

                            Dim wartosc As String = ""
                            Dim spr_lang As Boolean = False

                            For Each attrib1 As Xml.XmlAttribute In node1.Attributes
                                Select Case attrib1.Name.ToString.ToUpper
                                    Case "NAME"

                                        wartosc = attrib1.Value.ToString

                                    Case "XML:LANG"

                                        If attrib1.Value.ToString.ToUpper = Jezyk Then spr_lang = True


                                End Select
                            Next

                            If spr_lang Then
                                sheet.Cells(1 + IlePoz, 3) = wartosc
                                sheet.Cells(1 + IlePoz, 4) = wartosc
                                ' Both unit columns get the same name, and column 5 is set to 1
                                ' for every unit written.
                                sheet.Cells(1 + IlePoz, 5) = 1
                            End If

                        Case "PRICE"

                            For Each attrib1 As Xml.XmlAttribute In node1.Attributes
                                Select Case attrib1.Name.ToString.ToUpper
                                    Case "NET"

                                        ' The net price is stored as the attribute's text, under
                                        ' the header written into row 1 at the start of
                                        ' conversion.
                                        sheet.Cells(1 + IlePoz, 19) = attrib1.Value.ToString

                                    Case "VAT"


                                        ' The VAT text goes into both columns 12 and 13, and each
                                        ' of them is paired with the constant 2 in columns 14 and
                                        ' 15.
                                        sheet.Cells(1 + IlePoz, 12) = attrib1.Value.ToString
                                        sheet.Cells(1 + IlePoz, 13) = attrib1.Value.ToString

                                        sheet.Cells(1 + IlePoz, 14) = 2 ' Jak kolumna 19 "W tym"
                                        sheet.Cells(1 + IlePoz, 15) = 2 ' Jak kolumna 19 "W tym"

                                End Select

                            Next

                    End Select

                End If

            Next

        Else

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Recursively collects name, long and short description texts in the current language. Several
    ''' matching elements of one kind are joined with line breaks, because the ByRef strings
    ''' accumulate across the recursion.
    ''' </summary>
    Private Sub SzukajElementowProduktow(ByVal inXmlNode As Xml.XmlNode, _
                                         ByRef pom_name As String, _
                                         ByRef pom_long_desc As String, _
                                         ByRef pom_short_desc As String)

        If inXmlNode.Name.ToString.ToUpper = "NAME" Then

            ' A matching element without an xml:lang attribute makes this read throw, which ends
            ' the whole conversion through the Catch in ButtonKonwertuj_Click.
            If inXmlNode.Attributes("xml:lang").Value.ToString.ToUpper = Jezyk Then
                pom_name = pom_name & IIf(pom_name <> "", vbNewLine, "") & inXmlNode.InnerText
            End If

        ElseIf inXmlNode.Name.ToString.ToUpper = "LONG_DESC" Then

            If inXmlNode.Attributes("xml:lang").Value.ToString.ToUpper = Jezyk Then
                pom_long_desc = pom_long_desc & IIf(pom_long_desc <> "", vbNewLine, "") & inXmlNode.InnerText
            End If

        ElseIf inXmlNode.Name.ToString.ToUpper = "SHORT_DESC" Then

            If inXmlNode.Attributes("xml:lang").Value.ToString.ToUpper = Jezyk Then
                pom_short_desc = pom_short_desc & IIf(pom_short_desc <> "", vbNewLine, "") & inXmlNode.InnerText
            End If

        Else

            If inXmlNode.HasChildNodes = True Then
                For Each node As Xml.XmlNode In inXmlNode.ChildNodes
                    If Przerwac Then Exit For
                    SzukajElementowProduktow(node, pom_name, pom_long_desc, pom_short_desc)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Downloads each ICON and IMAGE url found below an images element into the photo folder. Every
    ''' other element is searched recursively.
    ''' </summary>
    Private Sub SzukajFotekProduktow(ByVal inXmlNode As Xml.XmlNode)

        If inXmlNode.Name.ToString.ToUpper = "ICON" Then

            TSL_Status2.Text = "Konwersja pliku... (towar " & IlePoz & ") Pobieram foto..."
            Me.Refresh()

            Dim myWebClient As New System.Net.WebClient

            ' The file name is the url with "/" turned into "_" and ":" removed, so "a:b/c.jpg"
            ' becomes "ICON_ab_c.jpg".
            Dim plik As String = SciezkaFoto("ICON_" & Replace(Replace(inXmlNode.Attributes("url").Value, "/", "_"), ":", ""))

            ' If SciezkaFoto rejects the name, the download is skipped and the product is still
            ' written.
            If plik IsNot Nothing Then
                myWebClient.DownloadFile(New Uri(inXmlNode.Attributes("url").Value), plik)
            End If

            TSL_Status2.Text = "Konwersja pliku... (towar " & IlePoz & ")"
            Me.Refresh()
        ElseIf inXmlNode.Name.ToString.ToUpper = "IMAGE" Then

            TSL_Status2.Text = "Konwersja pliku... (towar " & IlePoz & ") Pobieram foto..."
            Me.Refresh()

            Dim myWebClient As New System.Net.WebClient

            ' Same naming as for icons but with an "IMAGE_" prefix, so an icon and an image with
            ' the same url do not overwrite each other.
            Dim plik As String = SciezkaFoto("IMAGE_" & Replace(Replace(inXmlNode.Attributes("url").Value, "/", "_"), ":", ""))

            If plik IsNot Nothing Then
                myWebClient.DownloadFile(New Uri(inXmlNode.Attributes("url").Value), plik)
            End If

            TSL_Status2.Text = "Konwersja pliku... (towar " & IlePoz & ")"
            Me.Refresh()
        Else

            If inXmlNode.HasChildNodes = True Then
                For Each node As Xml.XmlNode In inXmlNode.ChildNodes
                    If Przerwac Then Exit For
                    SzukajFotekProduktow(node)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the full path for a photo name only if that path stays inside the photo folder, and
    ''' Nothing otherwise.
    ''' </summary>
    Private Function SciezkaFoto(ByVal nazwa As String) As String

        Dim baza As String = System.IO.Path.GetFullPath(folder)
        ' Without the trailing separator, a sibling folder such as "c:\foto2" would pass the
        ' prefix test for "c:\foto".
        If Not baza.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
            baza &= System.IO.Path.DirectorySeparatorChar
        End If

        ' GetFullPath resolves any ".." parts, so a name that climbs out of the folder no longer
        ' starts with baza and is rejected.
        Dim pelna As String = System.IO.Path.GetFullPath(folder & nazwa)
        If pelna.StartsWith(baza, StringComparison.OrdinalIgnoreCase) Then
            Return pelna
        End If

        Return Nothing

    End Function

End Class
