Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    Private Sub TabelaPrzejscia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Parametr.Click
        ' ( kliknięcie w poszczególny wiersz tabeli z nazwami przejść pojawia się ramka z możliwością ustawienia uprawnień do przejścia)
        On Error Resume Next
        ' Hidden first so the frame reappears only when the clicked gate is of type E6.
        Ramka_pomieszczenia.Visible = False                                                             ' Oczekuje na wybór przejścia i uzupełnie uprawnienia do wejścia - Uruchamiany w module "TabelaPrzejscia_Click"
        ' Under On Error Resume Next a missing gate row makes the field read fail silently. This
        ' placeholder then stays, so the E6 room frame remains hidden.
        TypBR = "xxx"
        Ktora = Parametr.CurrentRow.Cells("Num").Value                                                  ' Informacja o obsługiwanym pomieszczeniu/przejściu
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Parametr.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Dim Tekst_Bity, Sql As String
        Dim Polaczenie As ADODB.Connection
        Dim Tabelka_uprawnienia As ADODB.Recordset
        Dim Tabelka_parametry As ADODB.Recordset
        ' pobranie danych z tabeli "gate" dotyczących obsługiwanego przejścia
        Sql = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "'"
        Polaczenie = New ADODB.Connection : Polaczenie.Open(string_bazy)
        Tabelka_parametry = New ADODB.Recordset
        With Tabelka_parametry
            .ActiveConnection = Polaczenie
            .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            TypBR = .Fields("Typ").Value
            RodzajBR = .Fields("Par2").Value
            If TypBR = "E6" Then                                                                        ' typ kontrolera
                Ramka_pomieszczenia.Visible = True
                Pom_0.Text = .Fields("Ln0").Value
                ' An empty line name hides its checkbox, so only rooms named in the gate row are
                ' offered.
                If Len(Pom_0.Text) = "0" Then Pom_0.Visible = False Else Pom_0.Visible = True
                Pom_1.Text = .Fields("Ln1").Value
                If Len(Pom_1.Text) = "0" Then Pom_1.Visible = False Else Pom_1.Visible = True
                Pom_2.Text = .Fields("Ln2").Value
                If Len(Pom_2.Text) = "0" Then Pom_2.Visible = False Else Pom_2.Visible = True
                Pom_3.Text = .Fields("Ln3").Value
                If Len(Pom_3.Text) = "0" Then Pom_3.Visible = False Else Pom_3.Visible = True
            End If
        End With
        Tabelka_parametry.Close()
        ' Cleared so that if the read below fails, the previous person's bits are not decoded
        ' again.
        Uprawnienia = ""
        Sql = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        ' Szukam w tabeli zaloga kto otwiera dane przejście i uzupełniam uprawnienia
        Tabelka_uprawnienia = New ADODB.Recordset
        With Tabelka_uprawnienia
            .ActiveConnection = Polaczenie
            .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Each gate has its own column in zaloga named "L" plus its Num, e.g. gate 12 is read
            ' from column L12.
            Uprawnienia = .Fields("L" & Ktora).Value
        End With
        Tabelka_uprawnienia.Close()
        Polaczenie.Close()
        ' Characters 7–8 are the last byte of the stored permission. Bit positions 8, 7, 6 and 5
        ' map to rooms 0, 1, 2 and 3, so the bit string must have eight characters with the
        ' highest bit first.
        Tekst_Bity = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))
        If Mid(Tekst_Bity, 5, 1) = "1" Then Pom_3.Checked = True Else Pom_3.Checked = False
        If Mid(Tekst_Bity, 6, 1) = "1" Then Pom_2.Checked = True Else Pom_2.Checked = False
        If Mid(Tekst_Bity, 7, 1) = "1" Then Pom_1.Checked = True Else Pom_1.Checked = False
        If Mid(Tekst_Bity, 8, 1) = "1" Then Pom_0.Checked = True Else Pom_0.Checked = False
    End Sub

    Private Sub Klawisz_Nowa_pozycja_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Nowa_pozycja.Click
        ' ( Przycisk "Nowa pozycja" otwiera możliwość wpisania wszystkich parametrów w pole EDYCJA )
        On Error Resume Next
        Jaka_czynnosc = "nowa"                                                               ' Informacja jaka czynność jest wykonywana - Uruchamiany w module "Klawisz_Wpisz_karte_Click"
        Czyszczenie_ramki_edycja()                                                           ' Czyszczenie checkbox, label.text i value pozycji paska postępu - Uruchamiany w module "Klawisz_Nowa_pozycja_Click"
        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ' The staff grid is emptied for a new entry; cancelling reloads it through
        ' Wpisywanie_tabeli_zaloga.
        TabelaZa.Rows.Clear()
        TabelaZa.Refresh()
        Ramka_edycja.BackColor = Color.LightGreen
        edycjaDzial.ReadOnly = False
        edycjaNazwisko.ReadOnly = False
        edycjaImie.ReadOnly = False
        edycjaKarta.ReadOnly = False
        edycjaUwagi.ReadOnly = False
        Klawisz_Zrezygnuj.Enabled = True
        Klawisz_Zapisz.Enabled = True
        ' These stay disabled until cancel re-enables them, so the chosen person and gate cannot
        ' change during the edit.
        Fr_klawisze.Enabled = False
        Parametr.Enabled = False
    End Sub

    Private Sub Klawisz_Wpisz_karte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Wpisz_karte.Click
        On Error Resume Next
        Dim Sql As String
        Dim Polaczenie As ADODB.Connection
        Dim Tabelka_uprawnienia As ADODB.Recordset
        Dim Tabelka_parametry As ADODB.Recordset
        ' Sprawdzam wybór pracownika (linia w pom. Zaloga)
        If Autonumer > 0 And Autonumer <= 32000 Then Else MsgBox("Proszę wskazać osobę", vbCritical, "Zalvanix") : Exit Sub
        ' Sprawdzam wybór przejścia (linia w pom. GATE)
        If Ktora >= 0 And Ktora <= 250 Then Else MsgBox("Proszę wskazać linię", vbCritical, "Zalvanix") : Exit Sub
        ' Kodowanie współrzędnych wybranych przejść z Hex na Bity
        KodPom_szyfruj_jako_Hex()
        ' The permission string is the fixed prefix "7F0024" plus the two hex digits in KodPom,
        ' e.g. KodPom "05" gives "7F002405"; the length check below relies on KodPom being exactly
        ' two characters.
        Uprawnienia = "7F0024" & KodPom
        Karta = edycjaKarta.Text
        ' Only 8- or 14-character card numbers are sent; anything else becomes FFFFFFFF.
        If Len(Karta) = 8 Or Len(Karta) = 14 Then Else Karta = "FFFFFFFF"
        ' Any length other than eight is replaced by "7F0024FF", so a malformed KodPom stores and
        ' sends a last byte of FF instead of stopping.
        If Len(Uprawnienia) = 8 Then Else Uprawnienia = "7F0024FF"
        Sql = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
        Polaczenie = New ADODB.Connection : Polaczenie.Open(string_bazy)
        Tabelka_uprawnienia = New ADODB.Recordset
        With Tabelka_uprawnienia
            .ActiveConnection = Polaczenie
            .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Dodanie do bazy
            .Fields("L" & Ktora).Value = Uprawnienia
            .Update()
        End With
        Tabelka_uprawnienia.Close()
        ' Szukam numeru kontrolera w tabeli gate (numer IP) - wpisuję dane rozpoznawcze kontrolera
        Sql = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "'"
        Tabelka_parametry = New ADODB.Recordset
        With Tabelka_parametry
            .ActiveConnection = Polaczenie
            .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            TypBR = Tabelka_parametry.Fields("Typ").Value
            AdresBR = Tabelka_parametry.Fields("Adres").Value
        End With
        Tabelka_parametry.Close()
        Polaczenie.Close()
        ' obliczenie adresów
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256
        If TypBR = "E6" Then Wpisz_na_adresie_LAN_X()                                                ' typ kontrolera
        ' The progress bar is reset only after the controller exchange has returned.
        Tasma.Value = 0
        ' No message is shown at all unless Od2A equals "E6".
        If Od2A = "E6" Then                                                                          ' (po wpisaniu) - przywrócenie karty z modułu "Wpisz_na_adresie" do analizy
            ' An 8-character card is compared with four reply fields and a 14-character card with
            ' seven. In both cases the reply must also echo the sent permission string.
            If Od6A & Od7A & Od8A & Od9A = Karta And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
            Else
                If Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A = Karta And Od13A & Od14A & Od15A & Od16A = Uprawnienia Then
                    MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
                Else
                    MsgBox("Karta nie została wpisana do urządzenia", vbCritical, "Zalvanix")
                End If
            End If
        End If
    End Sub

    Private Sub Klawisz_Sprawdz_karte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Sprawdz_karte.Click
        ' ( Przycisk "Sprawdz kartę" wysyła informację do kontrolera i czyta co to jest za karta
        ' -------- a) sprawdzenie wyboru i przekazanie parametrów do modułu izapisu karty do kontrolera
        On Error Resume Next
        Dim Sql As String
        Dim Stan_co_karta, Stan_uprawnienia As String
        Dim Polaczenie As ADODB.Connection
        Dim Tabelka_parametry As ADODB.Recordset
        ' Sprawdzam wybór pracownika (linia w pom. Zaloga)
        If Autonumer > 0 And Autonumer <= 32000 Then Else MsgBox("Proszę wskazać osobę", vbCritical, "Zalvanix") : Exit Sub
        ' Sprawdzam wybór przejścia (linia w pom. GATE)
        If Ktora >= 0 And Ktora <= 250 Then Else MsgBox("Proszę wskazać linię", vbCritical, "Zalvanix") : Exit Sub
        ' Waliduję istnienie takiego przejścia (linia w pom. GATE)
        Sql = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "'"
        Polaczenie = New ADODB.Connection : Polaczenie.Open(string_bazy)
        Tabelka_parametry = New ADODB.Recordset
        With Tabelka_parametry
            .ActiveConnection = Polaczenie
            .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' With a static cursor RecordCount is the real row count, so this branch runs only
            ' when exactly one gate matches.
            If .RecordCount = 1 Then
                TypBR = .Fields("Typ").Value
                AdresBR = .Fields("Adres").Value
            Else
                ' 999 is outside the 0–250 range the buttons accept, so this check, write and block
                ' refuse this selection until another gate is clicked.
                Ktora = "999"                     ' Informacja o obsługiwanym pomieszczeniu/przejściu
            End If
        End With
        Tabelka_parametry.Close()
        Polaczenie.Close()
        If Ktora = "999" Then MsgBox("Proszę wskazać linię", vbCritical, "Zalvanix") : Exit Sub
        KodPom_szyfruj_jako_Hex()
        Uprawnienia = "7F0024" & KodPom
        Karta = edycjaKarta.Text
        ' obliczenie adresów
        AdrLO = (Autonumer - 1) Mod 256
        AdrHI = (Autonumer - 1) \ 256
        Co_na_adresie_LAN_X()                                                           ' Po odebraniu informacji modułem zwrotnym nadana jest wartość "Od13A" a cały adres "Od13A & Od14A & Od15A & Od16A"
        Tasma.Value = 0
        Stan_co_karta = ""
        Stan_uprawnienia = ""
        If Od2A = "E6" Then                                                             ' przywrócenie karty z modułu "Co_na_adresie" do analizy
            ' The length of the card typed in the edit box, not the reply, decides whether four or
            ' seven reply fields are shown as the card number.
            If Len(Karta) = 8 Then                                                         ' długosc
                ' Od16A is the last permission byte returned by the controller, so its bits use
                ' the same room positions as when the checkboxes are filled.
                Stan_co_karta = Przeksztalcenie_Hex_na_Bity(Od16A)                      ' przekształcenie kodu - pole wejściowe kod, pole wyni zapisany w dwójkowym systzemie zapisu.
                If Pom_0.Visible = True Then
                    If Mid(Stan_co_karta, 8, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_0.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_0.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                If Pom_1.Visible = True Then
                    If Mid(Stan_co_karta, 7, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_1.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_1.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                If Pom_2.Visible = True Then
                    If Mid(Stan_co_karta, 6, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_2.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_2.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                If Pom_3.Visible = True Then
                    If Mid(Stan_co_karta, 5, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_3.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_3.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                MsgBox("Zapisy w pamięci kontrolera" & vbCr & vbLf & vbCr & vbLf & "Karta:   " & Od6A & Od7A & Od8A & Od9A & vbCr & vbLf & vbCr & vbLf & "otwiera przejścia" & vbCr & vbLf & vbCr & vbLf & Stan_uprawnienia)
            Else
                Stan_co_karta = Przeksztalcenie_Hex_na_Bity(Od16A)                      ' przekształcenie kodu - pole wejściowe kod, pole wyni zapisany w dwójkowym systzemie zapisu.
                If Pom_0.Visible = True Then
                    If Mid(Stan_co_karta, 8, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_0.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_0.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                If Pom_1.Visible = True Then
                    If Mid(Stan_co_karta, 7, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_1.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_1.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                If Pom_2.Visible = True Then
                    If Mid(Stan_co_karta, 6, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_2.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_2.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                If Pom_3.Visible = True Then
                    If Mid(Stan_co_karta, 5, 1) = 1 Then
                        Stan_uprawnienia = Stan_uprawnienia & Pom_3.Text & " - tak " & vbCr & vbLf
                    Else
                        Stan_uprawnienia = Stan_uprawnienia & Pom_3.Text & " - nie " & vbCr & vbLf
                    End If
                End If
                MsgBox("Zapisy w pamięci kontrolera" & vbCr & vbLf & vbCr & vbLf & "Karta:   " & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & vbCr & vbLf & vbCr & vbLf & "otwiera przejścia" & vbCr & vbLf & vbCr & vbLf & Stan_uprawnienia)
            End If                                                                           ' długosc
        End If
    End Sub

    Private Sub Klawisz_Usun_karte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_karte.Click
        ' ( Przycisk "Usuń kartę" + informację do kontrolera i czyta co to jest za karta
        ' -------- a) sprawdzenie wyboru i przekazanie parametrów do modułu zapisu karty do kontrolera
        On Error Resume Next
        Dim Zmienna_akceptacja_zmiany_hasla As Integer
        Dim Sql As String
        Dim Polaczenie As ADODB.Connection
        Dim Tabelka_uprawnienia As ADODB.Recordset
        Dim Tabelka_parametry As ADODB.Recordset
        ' Sprawdzam wybór pracownika (linia w pom. Zaloga)
        If Autonumer > 0 And Autonumer <= 32000 Then Else MsgBox("Proszę wskazać osobę", vbCritical, "Zalvanix") : Exit Sub
        ' Sprawdzam wybór przejścia (linia w pom. GATE)
        If Ktora >= 0 And Ktora <= 250 Then Else MsgBox("Proszę wskazać linię", vbCritical, "Zalvanix") : Exit Sub
        ' Cancel leaves both the database and the controller untouched.
        Zmienna_akceptacja_zmiany_hasla = MsgBox("Czy chcesz usunąć kartę z pamięci kontrolera?", MsgBoxStyle.OkCancel, "Zalvanix")
        If Zmienna_akceptacja_zmiany_hasla = MsgBoxResult.Ok Then
            ' Blocking stores all-zero permissions in the gate's database column and sends them to
            ' the controller with card number FFFFFFFF.
            Uprawnienia = "00000000"
            Karta = "FFFFFFFF"
            Sql = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
            Polaczenie = New ADODB.Connection : Polaczenie.Open(string_bazy)
            Tabelka_uprawnienia = New ADODB.Recordset
            With Tabelka_uprawnienia
                .ActiveConnection = Polaczenie
                .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Usunięcie kodu z bazy
                .Fields("L" & Ktora).Value = Uprawnienia
                .Update()
            End With
            Tabelka_uprawnienia.Close()
            ' Szukam numeru kontrolera w tabeli gate (numer IP) - wpisuję dane rozpoznawcze kontrolera
            Sql = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "'"
            Tabelka_parametry = New ADODB.Recordset
            With Tabelka_parametry
                .ActiveConnection = Polaczenie
                .Open(Sql, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                TypBR = .Fields("Typ").Value
                AdresBR = .Fields("Adres").Value
            End With
            Tabelka_parametry.Close()
            Polaczenie.Close()
            ' obliczenie adresów
            AdrLO = (Autonumer - 1) Mod 256
            AdrHI = (Autonumer - 1) \ 256
            Wpisz_na_adresie_LAN_X()                                                ' po wybraniu zapisu do kontrolera
            Tasma.Value = 0
            If Od2A = "E6" Then                                                                      ' (po wpisaniu) - przywrócenie karty z modułu "Wpisz_na_adresie" do analizy
                ' Success is judged only by the permission fields coming back as "00000000"; the
                ' card fields are not compared.
                If Od13A & Od14A & Od15A & Od16A = "00000000" Then
                    MsgBox("Karta została zablokowana - nie będze otwierała przejść podłączonych do kontrolera", MsgBoxStyle.Information, "Zalvanix")
                Else
                    MsgBox("Proszę powtórzyć - karta nie została zablokowana", vbCritical, "Zalvanix")
                End If
            End If
        End If
    End Sub

    Private Sub Klawisz_Edycja_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Edycja.Click
        ' ( Przycisk Edycji umożliwia nadanie karty i uprawnień osobie, ale pokazuje tylko numer zaznaczonego w zalodze człowieka
        On Error Resume Next
        ' Editing needs a selected person, detected by a non-empty edycjaKod.
        If Len(Me.edycjaKod.Text) < 1 Then MsgBox("Proszę wskazać osobę", vbCritical, "Zalvanix") : Exit Sub
        Ramka_pomieszczenia.Visible = False                                                         ' Oczekuje na wybór przejścia i uzupełnie uprawnienia do wejścia - Uruchamiany w module "TabelaPrzejscia_Click"
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Parametr.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Jaka_czynnosc = "edycja"                                                               ' Informacja jaka czynność jest wykonywana - Uruchamiany w module "Klawisz_Wpisz_karte_Click"
        Ramka_edycja.BackColor = Color.LightGreen
        edycjaDzial.ReadOnly = False
        edycjaNazwisko.ReadOnly = False
        edycjaImie.ReadOnly = False
        edycjaKarta.ReadOnly = False
        edycjaUwagi.ReadOnly = False
        Klawisz_Zrezygnuj.Enabled = True
        Klawisz_Zapisz.Enabled = True
        ' Unlike a new entry, editing keeps the staff grid filled but locked, so the selected
        ' person stays the one being edited.
        TabelaZa.Enabled = False
        Fr_klawisze.Enabled = False
        Parametr.Enabled = False
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        ' Set before Close so it already holds "tak" when the form's closing events run.
        Koniec = "tak"
        Me.Close()
    End Sub

    Private Sub Klawisz_Zrezygnuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Zrezygnuj.Click
        ' (zrezygnowanie z dopisywania nowej pozycji w tabeli)
        On Error Resume Next
        NumerKartyPrzedZmiana = ""
        Ramka_edycja.BackColor = SystemColors.Control
        edycjaDzial.ReadOnly = True
        edycjaNazwisko.ReadOnly = True
        edycjaImie.ReadOnly = True
        edycjaKarta.ReadOnly = True
        edycjaUwagi.ReadOnly = True
        Klawisz_Zrezygnuj.Enabled = False
        Klawisz_Zapisz.Enabled = False
        TabelaZa.Enabled = True
        Fr_klawisze.Enabled = True
        Parametr.Enabled = True
        Czyszczenie_ramki_edycja()
        ' The reload is needed because starting a new entry cleared the staff grid.
        Wpisywanie_tabeli_zaloga()
    End Sub

End Class
