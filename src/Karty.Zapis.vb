Imports ADODB
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the edit frame to table zaloga in five stages: it normalises the card number, rejects
    ''' a number already held by someone else, appends a blank row when Jaka_czynnosc is "nowa",
    ''' writes the fields into that row or into the row whose Lp equals Autonumer, and then locks
    ''' the frame and reloads the grid. Because On Error Resume Next is active, a failing statement
    ''' is skipped and the method carries on with the next one.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click

        'Zapisuje nowe dane do wiersza z bazy
        On Error Resume Next
        ' Karta collects the normalised number, and zmianna is the working copy that each pass of
        ' the loop reads from.
        Karta = edycjaKarta.Text

        Dim Znak As String
        Dim polacz_REC As ADODB.Connection
        Dim IA As Integer
        Dim zmianna As String
        zmianna = Karta
        ' For an 8-character number, each lowercase a to f is uppercased in place. Any other
        ' non-hex character stops the save before the database is touched. For example, "12ab34cd"
        ' becomes "12AB34CD".
        If Len(zmianna) = 8 Then
            For IA = 1 To 8
                Znak = Mid(zmianna, IA, 1)
                If Znak = "0" Or Znak = "1" Or Znak = "2" Or Znak = "3" Or Znak = "4" Or _
                Znak = "5" Or Znak = "6" Or Znak = "7" Or Znak = "8" Or Znak = "9" Or _
                Znak = "A" Or Znak = "B" Or Znak = "C" Or Znak = "D" Or Znak = "E" Or _
                Znak = "F" Then
                    'nic się nie zmienia
                ElseIf Znak = "a" Then
                    If IA > 1 Then
                        ' The string is rebuilt as the prefix before position IA, the uppercase
                        ' letter, and the rest. With "12ab34cd" and IA = 3, this gives "12" + "A"
                        ' + "b34cd" = "12Ab34cd".
                        Karta = Mid(zmianna, 1, IA - 1) + "A" + Mid(zmianna, IA + 1, 8 - IA)
                    Else
                        ' At position 1 there is no prefix, so only the letter and the remaining
                        ' characters are joined.
                        Karta = "A" + Mid(zmianna, IA + 1, 8 - IA)
                    End If
                ElseIf Znak = "b" Then
                    If IA > 1 Then
                        Karta = Mid(zmianna, 1, IA - 1) + "B" + Mid(zmianna, IA + 1, 8 - IA)
                    Else
                        Karta = "B" + Mid(zmianna, IA + 1, 8 - IA)
                    End If
                ElseIf Znak = "c" Then
                    If IA > 1 Then
                        Karta = Mid(zmianna, 1, IA - 1) + "C" + Mid(zmianna, IA + 1, 8 - IA)
                    Else
                        Karta = "C" + Mid(zmianna, IA + 1, 8 - IA)
                    End If
                ElseIf Znak = "d" Then
                    If IA > 1 Then
                        Karta = Mid(zmianna, 1, IA - 1) + "D" + Mid(zmianna, IA + 1, 8 - IA)
                    Else
                        Karta = "D" + Mid(zmianna, IA + 1, 8 - IA)
                    End If
                ElseIf Znak = "e" Then
                    If IA > 1 Then
                        Karta = Mid(zmianna, 1, IA - 1) + "E" + Mid(zmianna, IA + 1, 8 - IA)
                    Else
                        Karta = "E" + Mid(zmianna, IA + 1, 8 - IA)
                    End If
                ElseIf Znak = "f" Then
                    If IA > 1 Then
                        Karta = Mid(zmianna, 1, IA - 1) + "F" + Mid(zmianna, IA + 1, 8 - IA)
                    Else
                        Karta = "F" + Mid(zmianna, IA + 1, 8 - IA)
                    End If
                Else
                    ' Leaving here shows no data was saved, but Karta keeps any letters already
                    ' uppercased before the bad character.
                    MsgBox("Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                End If
                ' Keeps zmianna in step with Karta, so later positions are cut from the already
                ' corrected string rather than from the original text.
                zmianna = Karta
            Next IA
            ' The corrected number goes back into the edit box, because the duplicate check and
            ' the field writes below read edycjaKarta.Text and not Karta.
            edycjaKarta.Text = Karta
        Else
            ' A 14-character number follows the same rules. The only change is that the suffix
            ' length uses 14 in place of 8.
            If Len(zmianna) = 14 Then
                For IA = 1 To 14
                    Znak = Mid(zmianna, IA, 1)
                    If Znak = "0" Or Znak = "1" Or Znak = "2" Or Znak = "3" Or Znak = "4" Or _
                    Znak = "5" Or Znak = "6" Or Znak = "7" Or Znak = "8" Or Znak = "9" Or _
                    Znak = "A" Or Znak = "B" Or Znak = "C" Or Znak = "D" Or Znak = "E" Or _
                    Znak = "F" Then
                        'nic się nie zmienia
                    ElseIf Znak = "a" Then
                        If IA > 1 Then
                            Karta = Mid(zmianna, 1, IA - 1) + "A" + Mid(zmianna, IA + 1, 14 - IA)
                        Else
                            Karta = "A" + Mid(zmianna, IA + 1, 14 - IA)
                        End If
                    ElseIf Znak = "b" Then
                        If IA > 1 Then
                            Karta = Mid(zmianna, 1, IA - 1) + "B" + Mid(zmianna, IA + 1, 14 - IA)
                        Else
                            Karta = "B" + Mid(zmianna, IA + 1, 14 - IA)
                        End If
                    ElseIf Znak = "c" Then
                        If IA > 1 Then
                            Karta = Mid(zmianna, 1, IA - 1) + "C" + Mid(zmianna, IA + 1, 14 - IA)
                        Else
                            Karta = "C" + Mid(zmianna, IA + 1, 14 - IA)
                        End If
                    ElseIf Znak = "d" Then
                        If IA > 1 Then
                            Karta = Mid(zmianna, 1, IA - 1) + "D" + Mid(zmianna, IA + 1, 14 - IA)
                        Else
                            Karta = "D" + Mid(zmianna, IA + 1, 14 - IA)
                        End If
                    ElseIf Znak = "e" Then
                        If IA > 1 Then
                            Karta = Mid(zmianna, 1, IA - 1) + "E" + Mid(zmianna, IA + 1, 14 - IA)
                        Else
                            Karta = "E" + Mid(zmianna, IA + 1, 14 - IA)
                        End If
                    ElseIf Znak = "f" Then
                        If IA > 1 Then
                            Karta = Mid(zmianna, 1, IA - 1) + "F" + Mid(zmianna, IA + 1, 14 - IA)
                        Else
                            Karta = "F" + Mid(zmianna, IA + 1, 14 - IA)
                        End If
                    Else
                        MsgBox("Dopuszczalne znaki 0,1,2,3,4,5,6,7,8,9,A,B,C,D,E,F", MsgBoxStyle.Critical, "Zalvanix")
                        Exit Sub
                    End If
                    zmianna = Karta
                Next IA
                edycjaKarta.Text = Karta
            Else
                ' Any other length, including an empty box, is replaced by "FFFFFFFF". That value
                ' also bypasses the duplicate check below.
                edycjaKarta.Text = "FFFFFFFF"
                edycjaKarta.Refresh()
            End If
        End If

        Dim Nr_karty_REC As ADODB.Recordset
        Dim tekst As String
        Dim Istnieje As String

        ' Looks for the number in both the current and the previous card columns. After
        ' normalisation the text holds only hex digits, so the LIKE pattern contains no wildcard
        ' characters.
        If Not edycjaKarta.Text = "FFFFFFFF" Then
            ' "nie" marks no clash. Otherwise Istnieje is overwritten with the surname and first
            ' name of the clashing row.
            Istnieje = "nie"
            tekst = "SELECT * FROM zaloga WHERE [NumKarty] LIKE '" & edycjaKarta.Text & "' OR [PopKarta] LIKE '" & edycjaKarta.Text & "' ORDER BY Lp"
            polacz_REC = New ADODB.Connection
            polacz_REC.Open(string_bazy)
            Nr_karty_REC = New ADODB.Recordset
            Nr_karty_REC.ActiveConnection = polacz_REC
            Nr_karty_REC.Open(tekst, polacz_REC, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' When editing, the row being edited (Lp = Autonumer) is not counted as a clash. For a
            ' new entry every match counts. If several rows match, the last one in Lp order gives
            ' the name shown.
            Do While Nr_karty_REC.State = ObjectStateEnum.adStateOpen AndAlso Not Nr_karty_REC.EOF
                'jest następna wartość
                If Nr_karty_REC.Fields("Lp").Value <> Autonumer Or Jaka_czynnosc = "nowa" Then
                    Istnieje = Nr_karty_REC.Fields("Nazwisko").Value & " " & Nr_karty_REC.Fields("Imie").Value
                End If
                Nr_karty_REC.MoveNext()
            Loop
            Nr_karty_REC.Close()
            polacz_REC.Close()
            If Istnieje = "nie" Then
                'Jest wolne, może być wpisane
            Else
                ' A clash ends the save without writing anything, and the frame stays open for
                ' correction.
                MsgBox("W wykazie jest już karta o takim numerze, posiada ją " & Istnieje, MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton1, "Zalvanix")
                Exit Sub
            End If
        End If

        ' A new entry is first saved as an empty row. Its fields are filled below after the table
        ' is reopened.
        If Jaka_czynnosc = "nowa" Then
            tekst = "SELECT * FROM zaloga ORDER BY Lp"
            polacz_REC = New ADODB.Connection
            polacz_REC.Open(string_bazy)
            Nr_karty_REC = New ADODB.Recordset
            Nr_karty_REC.ActiveConnection = polacz_REC
            Nr_karty_REC.Open(tekst, polacz_REC, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            'utworzenie nowego wiersza
            Nr_karty_REC.AddNew()
            Nr_karty_REC.Update()
            Nr_karty_REC.Close()
            polacz_REC.Close()
        End If

        ' When editing, the query selects only the row whose Lp equals Autonumer. For a new entry
        ' it is replaced by the whole table.
        tekst = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        If Jaka_czynnosc = "nowa" Then
            tekst = "SELECT * FROM zaloga ORDER BY Lp"
        Else
            If Not edycjaKarta.Text = NumerKartyPrzedZmiana Then
                'Usunięcie numeru karty
                edycjaPoprzednia.Text = NumerKartyPrzedZmiana
            End If
        End If
        polacz_REC = New ADODB.Connection
        polacz_REC.Open(string_bazy)
        Nr_karty_REC = New ADODB.Recordset
        Nr_karty_REC.ActiveConnection = polacz_REC
        Nr_karty_REC.Open(tekst, polacz_REC, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        'przejście na ostatni rekord < nowy
        If Jaka_czynnosc = "nowa" Then
            ' The blank row added above is located as the last record in Lp order, so it has to
            ' sort after every existing Lp.
            Nr_karty_REC.MoveLast()
        End If

        Nr_karty_REC.Fields("Nazwisko").Value = edycjaNazwisko.Text
        Nr_karty_REC.Fields("Imie").Value = edycjaImie.Text
        Nr_karty_REC.Fields("Dzial").Value = edycjaDzial.Text
        Nr_karty_REC.Fields("NumKarty").Value = edycjaKarta.Text
        Nr_karty_REC.Fields("PopKarta").Value = edycjaPoprzednia.Text
        Nr_karty_REC.Fields("Uwagi").Value = edycjaUwagi.Text

        ' Only a new entry gets the default access settings; an edit keeps the stored ones.
        If Jaka_czynnosc = "nowa" Then
            Nr_karty_REC.Fields("Wazna").Value = ""
            Nr_karty_REC.Fields("Progr").Value = ""
            Nr_karty_REC.Fields("KodExportu").Value = ""

            Nr_karty_REC.Fields("KodDni").Value = "7F"
            Nr_karty_REC.Fields("OdGodz").Value = "00"
            Nr_karty_REC.Fields("DoGodz").Value = "24"
        End If

        KodPom_szyfruj_jako_Hex()
        ' KodPom is converted from hex with Hex_Dec before it is assigned.
        Nr_karty_REC.Fields("KodPom").Value = Hex_Dec(KodPom)
        ' zaloga has no KodPom, KodDni, OdGodz or DoGodz column, so those writes are skipped; their
        ' errors are cleared so that only a failed update is reported below.
        Err.Clear()
        Nr_karty_REC.Update()

        ' Reading Lp back from the saved row makes a newly added entry the current one in
        ' Autonumer.
        Autonumer = Nr_karty_REC.Fields("Lp").Value
        Karta = Nr_karty_REC.Fields("NumKarty").Value

        Nr_karty_REC.Close()
        polacz_REC.Close()
        ' A failed update, for example with the database unavailable, keeps the entry in the edit
        ' frame instead of reporting it as saved.
        If Err.Number <> 0 Then MsgBox("Dane nie zostały zapisane", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        ' The frame is locked again and the navigation controls are re-enabled in the same way
        ' after every save, whether new or edited.
        Klawisz_Edycja.Enabled = True
        Klawisz_Usun_karte.Enabled = True
        edycjaKod.Visible = True

        'Wyłączenie edycji ramki
        Ramka_edycja.BackColor = SystemColors.Control
        edycjaNazwisko.ReadOnly = True
        edycjaImie.ReadOnly = True
        edycjaDzial.ReadOnly = True
        edycjaKarta.ReadOnly = True
        edycjaUwagi.ReadOnly = True
        Klawisz_Zrezygnuj.Enabled = False

        TabelaZa.Enabled = True
        Fr_klawisze.Enabled = True
        Parametr.Enabled = True

        Czyszczenie_ramki_edycja()
        TabelaZa.Rows.Clear()
        TabelaZa.Refresh()
        ' Reloads the grid so it shows the saved values and any new row.
        Call Wpisywanie_tabeli_zaloga()

        'Kasowanie wartości przed zmianą numeru
        NumerKartyPrzedZmiana = ""

        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.White

        If Jaka_czynnosc = "nowa" Then
            'Komunikat!
            MsgBox("Karta została wpisana do bazy w komputerze, aby mogła otwierać drzwi konieczne jest wpisanie jej do pamięci urządzeń " + vbCrLf + "Prosze wskazać kolejno linie a nastepnie wcisnąć klawisz Wpisz kartę", MsgBoxStyle.Information, "Zalvanix")
        End If
        ' Clearing the mode makes the next save an edit unless the mode is set back to "nowa"
        ' first.
        Jaka_czynnosc = ""

    End Sub

    ''' <summary>
    ''' Rebuilds the TabelaZa grid from zaloga in Lp order. Each row holds Lp, the full name, Dzial,
    ''' the formatted Wazna date, the card number and Lp a second time.
    ''' </summary>
    Private Sub Wpisywanie_tabeli_zaloga()
        On Error Resume Next

        Klawisz_Sprawdz_karte.Enabled = True
        Klawisz_Nowa_pozycja.Enabled = True

        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.White

        Czyszczenie_ramki_edycja()
        TabelaZa.Rows.Clear()
        TabelaZa.Refresh()
        Dim polacz_REC As ADODB.Connection
        Dim Nr_karty_REC As ADODB.Recordset
        Dim strWork As String
        Dim oznaczenie_PL As String
        Dim tekst_wpis_do_Tabeli As String

        strWork = "SELECT * FROM zaloga ORDER BY Lp"
        polacz_REC = New ADODB.Connection
        polacz_REC.Open(string_bazy)
        If polacz_REC.State = ObjectStateEnum.adStateOpen Then
            'połączenie aktywne
            Nr_karty_REC = New ADODB.Recordset
            Nr_karty_REC.ActiveConnection = polacz_REC
            ' A forward-only cursor is enough because the records are read once from start to end.
            Nr_karty_REC.Open(strWork, polacz_REC, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
            If Nr_karty_REC.State = ObjectStateEnum.adStateOpen Then
                'rekordset aktywny
                Do While Not Nr_karty_REC.EOF
                    'zapis jest
                    tekst_wpis_do_Tabeli = ""
                    oznaczenie_PL = ""
                    ' The "A" prefix turns a Null Wazna into plain "A", so a missing value leaves
                    ' the date cell blank instead of stopping the row. For example, a yyyymmdd
                    ' value gives "A" plus 8 characters, which is shown as yyyy-mm-dd.
                    oznaczenie_PL = "A" & Nr_karty_REC.Fields("Wazna").Value
                    ' At least 7 characters of Wazna are needed before the date is formatted.
                    ' Anything shorter leaves the cell empty.
                    If Len(oznaczenie_PL) > 7 Then
                        tekst_wpis_do_Tabeli = Mid(oznaczenie_PL, 2, 4) & "-" & Mid(oznaczenie_PL, 6, 2) & "-" & Mid(oznaczenie_PL, 8, 2)
                    End If

                    'Wpisanie do tabeli
                    TabelaZa.Rows.Add(Nr_karty_REC.Fields("Lp").Value, _
                    Nr_karty_REC.Fields("Nazwisko").Value & " " & Nr_karty_REC.Fields("Imie").Value, _
                    Nr_karty_REC.Fields("Dzial").Value, _
                    tekst_wpis_do_Tabeli, _
                    Nr_karty_REC.Fields("NumKarty").Value, _
                    Nr_karty_REC.Fields("Lp").Value)

                    Nr_karty_REC.MoveNext()
                Loop
            End If
            Nr_karty_REC.Close()
        End If
        polacz_REC.Close()

    End Sub

    ''' <summary>
    ''' Fills the Parametr grid with the Num and Nazwa of each gate in Lp order. Rows named "bez
    ''' centrali" or "centrala" are left out.
    ''' </summary>
    Private Sub Wpisywanie_tabeli_przejscia()
        On Error Resume Next
        Parametr.Rows.Clear()

        Dim polacz_REC As ADODB.Connection
        Dim Bramy_REC As ADODB.Recordset
        Dim strWork As String
        strWork = "SELECT * FROM gate ORDER By Lp"
        polacz_REC = New ADODB.Connection
        polacz_REC.Open(string_bazy)
        Bramy_REC = New ADODB.Recordset
        Bramy_REC.ActiveConnection = polacz_REC
        Bramy_REC.Open(strWork, polacz_REC, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Do While Bramy_REC.State = ObjectStateEnum.adStateOpen AndAlso Not Bramy_REC.EOF
            'zapis jest
            If Bramy_REC.Fields("Nazwa").Value = "bez centrali" Or Bramy_REC.Fields("Nazwa").Value = "centrala" Then GoTo Dalej

            'Wpisanie do tabeli
            Parametr.Rows.Add(Bramy_REC.Fields("Num").Value, Bramy_REC.Fields("Nazwa").Value)
Dalej:
            Bramy_REC.MoveNext()
        Loop
        Bramy_REC.Close()
        polacz_REC.Close()
    End Sub

    ''' <summary>
    ''' Loads the zaloga row whose Lp equals Autonumer into the edit frame. It also records that
    ''' row's card number so that a later save can tell whether the number was changed.
    ''' </summary>
    Private Sub Wypelnianie_rubryk_szukanie_Lp()
        On Error Resume Next

        Dim polacz_REC As ADODB.Connection
        Dim Nr_karty_REC As ADODB.Recordset
        Dim tekst As String
        tekst = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        polacz_REC = New ADODB.Connection
        polacz_REC.Open(string_bazy)
        Nr_karty_REC = New ADODB.Recordset
        Nr_karty_REC.ActiveConnection = polacz_REC
        Nr_karty_REC.Open(tekst, polacz_REC, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        Call Czyszczenie_ramki_edycja()

        ' Addition binds tighter than &, so Autonumer 5 gives "S" & 10005, which is "S10005".
        edycjaKod.Text = "S" & Autonumer + 10000
        edycjaKod.Refresh()

        Orientacja = ""

        edycjaDzial.Text = Nr_karty_REC.Fields("Dzial").Value
        edycjaNazwisko.Text = Nr_karty_REC.Fields("Nazwisko").Value
        edycjaNazwisko.Refresh()
        edycjaImie.Text = Nr_karty_REC.Fields("Imie").Value
        edycjaImie.Refresh()
        edycjaKarta.Text = Nr_karty_REC.Fields("NumKarty").Value
        edycjaKarta.Refresh()
        ' This is set after Czyszczenie_ramki_edycja, which clears it. If the order were reversed,
        ' the value would be lost.
        NumerKartyPrzedZmiana = Nr_karty_REC.Fields("NumKarty").Value
        edycjaPoprzednia.Text = Nr_karty_REC.Fields("PopKarta").Value
        edycjaPoprzednia.Refresh()
        edycjaUwagi.Text = Nr_karty_REC.Fields("Uwagi").Value
        edycjaUwagi.Refresh()

        Nr_karty_REC.Close()
        polacz_REC.Close()

    End Sub

    ''' <summary>
    ''' Turns Pytanie into an 8-character bit string in Odpow. The high and low hex digits are each
    ''' expanded to 4 bits by HexNaBajt. For example, 165 gives "A5", which becomes "1010" &amp;
    ''' "0101" = "10100101". Only the first two hex digits are used.
    ''' </summary>
    Private Sub Rozszyfruj()

        On Error Resume Next
        Dim Spr As String
        Spr = 0
        Dana = 0
        Dim bit_1 As String
        bit_1 = 0
        Dim bit_2 As String
        bit_2 = 0
        Odpow = "0000"
        Spr = Hex(Pytanie)
        ' Pads a single digit, so 5 becomes "05" and the result is "00000101" rather than only 4
        ' bits.
        If Len(Spr) < 2 Then Spr = "0" & Spr
        bit_1 = Mid(Spr, 1, 1)
        Dana = bit_1
        Call HexNaBajt()
        ' The high nibble is saved here because the next HexNaBajt call overwrites Odpow.
        bit_1 = Odpow
        Odpow = "0000"
        Dana = 0
        bit_2 = 0
        bit_2 = Mid(Spr, 2, 1)
        Dana = bit_2
        Call HexNaBajt()
        bit_2 = Odpow
        Odpow = bit_1 & bit_2
    End Sub

    ''' <summary>
    ''' Maps one uppercase hex character in Dana to its 4-bit binary text in Odpow. Any other value
    ''' leaves Odpow as it was, which is why Rozszyfruj presets it to "0000".
    ''' </summary>
    Private Sub HexNaBajt()
        On Error Resume Next
        If Dana = "0" Then Odpow = "0000" : Exit Sub
        If Dana = "1" Then Odpow = "0001" : Exit Sub
        If Dana = "2" Then Odpow = "0010" : Exit Sub
        If Dana = "3" Then Odpow = "0011" : Exit Sub
        If Dana = "4" Then Odpow = "0100" : Exit Sub
        If Dana = "5" Then Odpow = "0101" : Exit Sub
        If Dana = "6" Then Odpow = "0110" : Exit Sub
        If Dana = "7" Then Odpow = "0111" : Exit Sub
        If Dana = "8" Then Odpow = "1000" : Exit Sub
        If Dana = "9" Then Odpow = "1001" : Exit Sub
        If Dana = "A" Then Odpow = "1010" : Exit Sub
        If Dana = "B" Then Odpow = "1011" : Exit Sub
        If Dana = "C" Then Odpow = "1100" : Exit Sub
        If Dana = "D" Then Odpow = "1101" : Exit Sub
        If Dana = "E" Then Odpow = "1110" : Exit Sub
        If Dana = "F" Then Odpow = "1111" : Exit Sub
    End Sub

    ''' <summary>
    ''' Empties every text box in the edit frame and clears NumerKartyPrzedZmiana. Any caller that
    ''' needs that value must set it after calling this method.
    ''' </summary>
    Private Sub Czyszczenie_ramki_edycja()
        On Error Resume Next
        NumerKartyPrzedZmiana = "" : edycjaDzial.Text = "" : edycjaDzial.Refresh()
        edycjaNazwisko.Text = "" : edycjaNazwisko.Refresh()
        edycjaImie.Text = "" : edycjaImie.Refresh()
        edycjaKod.Text = "" : edycjaKod.Refresh()
        edycjaKarta.Text = "" : edycjaKarta.Refresh()
        edycjaPoprzednia.Text = "" : edycjaPoprzednia.Refresh()
        edycjaUwagi.Text = "" : edycjaUwagi.Refresh()
    End Sub

End Class
