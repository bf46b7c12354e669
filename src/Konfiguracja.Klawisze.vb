' Handles the buttons and grid clicks of the configuration form that manages controller rows in
' the gate table through ADODB. Clicking a row in Parametr resets the shared Od, Par and Nazwa
' fields, loads that row, runs Test_linii_LAN_NOWY and, when Od2A comes back as E6, fills the KD-4
' controls. The Ktora, TypBR and Polecenie values it leaves behind decide what Klawisz_Zapisz does
' next. Klawisz_Dodaj_linie switches saving into append mode, Klawisz_Anuluj switches it back,
' Klawisz_usun_linie removes the last row by Lp, and Klawisz_Ustaw_czas works on the selected row.
' Every handler starts with On Error Resume Next, so a failing line is skipped and the handler
' carries on.
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the clicked grid row and probes its device, then shows the result in the row's Status,
    ''' Data, Godzina and Urzadzenie cells. Ktora and TypBR are kept for the save handler.
    ''' </summary>
    Private Sub Parametr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parametr.Click
        On Error Resume Next
        Polecenie = "nic"
        ' Ktora starts at 999 so that, if reading the Linia cell below fails and is skipped, the 0
        ' to 250 check fails and nothing is loaded.
        Ktora = "999"
        Tasma.Value = 0
        ' The grid stays disabled until the end of the handler, so a second click cannot start
        ' another load while this one is running.
        Parametr.Enabled = False
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Parametr.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Parametr.Refresh()
        ' The reply fields are cleared before each probe, so a value such as Od1A = EB left from
        ' an earlier row cannot make a failed probe look successful.
        Od1 = 0
        Od2 = 0
        Od3 = 0
        Od4 = 0
        Od5 = 0
        Od6 = 0
        Od7 = 0
        Od8 = 0
        Od9 = 0
        Od10 = 0
        Od11 = 0
        Od12 = 0
        Od13 = 0
        Od14 = 0
        Od15 = 0
        Od16 = 0
        Od1A = ""
        Od2A = ""
        Od3A = ""
        Od4A = ""
        Od5A = ""
        Od6A = ""
        Od7A = ""
        Od8A = ""
        Od9A = ""
        Od10A = ""
        Od11A = ""
        Od12A = ""
        Od13A = ""
        Od14A = ""
        Od15A = ""
        Od16A = ""
        Od17A = ""
        Od18A = ""
        Klawisz_Zmien_IP.Visible = True
        Ktora = "999"
        ' These placeholders stay as XX if the database read below fails and its assignments are
        ' skipped.
        AdresBR = "XX"
        NazwaBR = "XX"
        StatusBR = "XX"
        TypBR = "XX"
        Dim Aktywnosc As Integer
        Aktywnosc = 0
        Par_Prz = "0"
        Par_Max = "0"
        Par_Blo = "0"
        Par_Baj = "0"
        Par_Rez = "0"
        Nazwa0 = ""
        Nazwa1 = ""
        Nazwa2 = ""
        Nazwa3 = ""
        Nazwa4 = ""
        Nazwa5 = ""
        Nazwa6 = ""
        Nazwa7 = ""
        Me.Refresh()
        'Uwaga chodzi o pobranie parametrow i przypisanie wartosci parametrow do etykiet lub okienek tekstowych.

        Ktora = Parametr.CurrentRow.Cells("Linia").Value

        ' Only row numbers 0 to 250 are loaded; a value of 999 skips straight to resetting Tasma
        ' and re-enabling the grid.
        If (Ktora >= 0 And Ktora <= 250) = True Then


            Me.Refresh()
            Dim objConnection As New ADODB.Connection
            Dim objRecordSet As ADODB.Recordset
            objConnection.Open(string_bazy)
            Dim Tresc_zapytania As String
            ' LIKE without a wildcard matches only the row whose Num equals Ktora.
            Tresc_zapytania = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
            objRecordSet = New ADODB.Recordset
            objRecordSet.ActiveConnection = objConnection
            ' The static cursor gives RecordCount and MoveLast, and the optimistic lock allows Update.
            objRecordSet.Open(Tresc_zapytania, objConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Par1 to Par6 map to Par_Prz, Par_Max, Par_Rez, Par_Prg, Par_Blo and Par_Baj in that
            ' order, which is not the order in which they are reset above.
            AdresBR = objRecordSet.Fields("Adres").Value
            NazwaBR = objRecordSet.Fields("Nazwa").Value
            TypBR = objRecordSet.Fields("Typ").Value
            Par_Prz = objRecordSet.Fields("Par1").Value
            Par_Max = objRecordSet.Fields("Par2").Value
            Par_Rez = objRecordSet.Fields("Par3").Value
            Par_Prg = objRecordSet.Fields("Par4").Value
            Par_Blo = objRecordSet.Fields("Par5").Value
            Par_Baj = objRecordSet.Fields("Par6").Value
            Nazwa0 = objRecordSet.Fields("Ln0").Value
            Nazwa1 = objRecordSet.Fields("Ln1").Value
            Nazwa2 = objRecordSet.Fields("Ln2").Value
            Nazwa3 = objRecordSet.Fields("Ln3").Value
            Nazwa4 = objRecordSet.Fields("Ln4").Value
            Nazwa5 = objRecordSet.Fields("Ln5").Value
            Nazwa6 = objRecordSet.Fields("Ln6").Value
            Nazwa7 = objRecordSet.Fields("Ln7").Value
            Aktywnosc = objRecordSet.Fields("HI").Value
            Aktywacja = objRecordSet.Fields("LO").Value
            KameraIP = objRecordSet.Fields("KameraIP").Value
            KameraTyp = objRecordSet.Fields("KameraTyp").Value
            objRecordSet.Close()
            objRecordSet = Nothing

            Nazwa_urzadzenia.Text = NazwaBR
            Nazwa_urzadzenia.Refresh()
            ' Od2A is emptied right before the probe. If Test_linii_LAN_NOWY does not fill it,
            ' Len(Od2A) stays below 2 and the connection message further down is shown.
            Od2A = ""
            KodIP.Text = AdresBR
            Test_linii_LAN_NOWY()

            ' EB in Od1A is the only reply treated as OK. The date is built as 20 followed by
            ' Od6A, Od7A and Od8A, so two-character parts yy, mm and dd show as 20yy-mm-dd.
            If Od1A = "EB" Then
                Parametr.CurrentRow.Cells("Status").Value = "OK"
                Parametr.CurrentRow.Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
                Parametr.CurrentRow.Cells("Godzina").Value = Od9A & ":" & Od10A
                ' The same query is opened again on the still-open connection to clear Status and
                ' store the reported Od2A as the row's Typ.
                Dim objRecordSet3 As ADODB.Recordset
                objRecordSet3 = New ADODB.Recordset
                objRecordSet3.ActiveConnection = objConnection
                objRecordSet3.Open(Tresc_zapytania, objConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                objRecordSet3.Fields("Status").Value = ""
                objRecordSet3.Fields("Typ").Value = Od2A
                objRecordSet3.Update()
                objRecordSet3.Close()
                objRecordSet3 = Nothing
            Else
                Parametr.CurrentRow.Cells("Status").Value = ""
                Parametr.CurrentRow.Cells("Data").Value = ""
                Parametr.CurrentRow.Cells("Godzina").Value = ""
                Parametr.CurrentRow.Cells("Urzadzenie").Value = ""
            End If

            objConnection.Close()
            objConnection = Nothing
            Nazwa_urzadzenia.Text = NazwaBR
            Nazwa_urzadzenia.Refresh()

            ' The TypBR read from the database is discarded here. Only a live E6 reply sets it
            ' again, so Klawisz_Zapisz writes full parameters only for a device that answered E6
            ' on the last row click.
            TypBR = ""

            If Od2A = "E6" Then
                TypBR = "E6"
                Dim ktory As String
                ktory = Od4A
                ' The frame caption joins the reply parts. Klawisz_Zapisz later reads characters 5
                ' and 6 of it, which hold Od4A when Od2A and Od3A are two characters each.
                FrameKD4.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                ' This call runs before the combo boxes are filled from Par1 to Par4 through
                ' Hex_Dec.
                Sprawdz_parametry_uzytkownika_X()
                FrameKD4.Visible = True

                ' Only Od4A = 00 is handled as a KD-4; any other E6 reply shows the frame without
                ' the KD-4 controls.
                If ktory = "00" Then
                    Parametr.CurrentRow.Cells("Urzadzenie").Value = "KD-4"

                    ramka_LD4_przejscia.Visible = True
                    ramka_LD4_przejscia.Visible = True
                    KD4_przek1.Items.Clear()
                    ' Each combo offers 1 to 5, and Klawisz_Zapisz turns the chosen number back
                    ' into a two-digit string.
                    For I = 1 To 5
                        KD4_przek1.Items.Add(I)
                    Next I
                    KD4_przek1.Text = Hex_Dec(Par1)

                    KD4_przek2.Items.Clear()
                    For I = 1 To 5
                        KD4_przek2.Items.Add(I)
                    Next I
                    KD4_przek2.Text = Hex_Dec(Par2)

                    KD4_przek3.Items.Clear()
                    For I = 1 To 5
                        KD4_przek3.Items.Add(I)
                    Next I
                    KD4_przek3.Text = Hex_Dec(Par3)

                    KD4_przek4.Items.Clear()
                    For I = 1 To 5
                        KD4_przek4.Items.Add(I)
                    Next I
                    KD4_przek4.Text = Hex_Dec(Par4)

                    KD4Ln0.Text = Nazwa0
                    KD4Ln0.Visible = True

                    KD4Ln1.Text = Nazwa1
                    KD4Ln1.Visible = True

                    KD4Ln2.Text = Nazwa2
                    KD4Ln2.Visible = True

                    KD4Ln3.Text = Nazwa3
                    KD4Ln3.Visible = True

                    KD4_kasowanie_kart.Visible = True

                End If

            Else
                ' Fewer than two characters in Od2A means no usable reply arrived, and any other
                ' type is reported as unsupported. Both cases clear the row's cells.
                If Len(Od2A) < 2 Then
                    MsgBox("Program nie może połączyć się z kontrolerem", MsgBoxStyle.Critical, "Zalvanix")
                Else
                    MsgBox("Program nie obsługuje tej serii urządzeń", MsgBoxStyle.Critical, "Zalvanix")
                End If
                Parametr.CurrentRow.Cells("Status").Value = ""
                Parametr.CurrentRow.Cells("Data").Value = ""
                Parametr.CurrentRow.Cells("Godzina").Value = ""
                Parametr.CurrentRow.Cells("Urzadzenie").Value = ""
            End If
        End If

        Tasma.Value = 0

        Me.Refresh()
        ' The grid is re-enabled only after this pause, which also keeps the yellow selection
        ' visible while the results are shown.
        Sleep(1000)
        Parametr.Enabled = True


    End Sub

    ''' <summary>
    ''' Saves according to Polecenie. In append mode it adds a new gate row; otherwise it writes the
    ''' selected row using the TypBR and Ktora left by the last Parametr click.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        On Error Resume Next

        ' Removes the yellow highlighting set by Klawisz_Dodaj_linie.
        KodIP.BackColor = System.Drawing.SystemColors.Window
        Nazwa_urzadzenia.BackColor = System.Drawing.SystemColors.Window
        Klawisz_Zapisz.BackColor = System.Drawing.SystemColors.Control
        If Polecenie = "dodaj linie" Then
            ' Both checks exit before any database access and leave Polecenie in append mode, so
            ' the user can fill in the field and save again.
            If Len(Nazwa_urzadzenia.Text) = 0 Then
                MsgBox("Proszę wpisać nazwę linii.", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If Len(KodIP.Text) = 0 Then
                MsgBox("Proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            Dim objConnection As New ADODB.Connection
            Dim objRecordSet As ADODB.Recordset
            objConnection.Open(string_bazy)
            Dim Tresc_zapytania As String
            Tresc_zapytania = "SELECT * FROM gate ORDER By Lp"
            objRecordSet = New ADODB.Recordset
            objRecordSet.ActiveConnection = objConnection
            objRecordSet.Open(Tresc_zapytania, objConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            Dim Nowy_numer As String
            Nowy_numer = "0"
            ' The new Num is the Num of the last row in Lp order plus one, so a last Num of 7
            ' gives 8, and an empty table gives 0.
            If objRecordSet.RecordCount = 0 Then
                Nowy_numer = "0"
            Else
                objRecordSet.MoveLast()
                Nowy_numer = objRecordSet.Fields("Num").Value + 1
            End If
            ' Only Nazwa, Num, Transmisja and Adres are set on the new record here.
            objRecordSet.AddNew()
            objRecordSet.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
            objRecordSet.Fields("Num").Value = Nowy_numer
            objRecordSet.Fields("Transmisja").Value = "LAN"
            objRecordSet.Fields("Adres").Value = KodIP.Text
            objRecordSet.Update()
            objRecordSet.Close()
            objConnection.Close()
            Nazwa_urzadzenia.Text = ""
            Nazwa_urzadzenia.Refresh()
            ' The grid names are reloaded before Dodawanie_linii_do_pliku_zaloga runs for the
            ' added line.
            Wpisz_nazwy_bramek()
            Dodawanie_linii_do_pliku_zaloga()
        Else
            ' After a clock set or an IP change Ktora is 999, so a row must be read again first.
            If (Ktora >= 0 And Ktora <= 250) = False Then MsgBox("Proszę wskazać linie", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub

            Tasma.Maximum = 10
            Tasma.Value = 0


            ' The Par_ fields are zeroed before saving and are read from the database again on the
            ' next Parametr click.
            Par_Prz = "0"
            Par_Max = "0"
            Par_Rez = "0"
            Par_Prg = "0"
            Par_Blo = "0"
            Par_Baj = "0"


            ' An E6 device gets a full write, E5, C1, C4 and C5 are left unchanged, and any other
            ' type gets only its name saved.
            If TypBR = "E6" Then

                Dim objConnection As New ADODB.Connection
                Dim objRecordSet As ADODB.Recordset
                objConnection.Open(string_bazy)
                Dim Tresc_zapytania As String
                Tresc_zapytania = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                objRecordSet = New ADODB.Recordset
                objRecordSet.ActiveConnection = objConnection
                objRecordSet.Open(Tresc_zapytania, objConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                objRecordSet.Fields("Transmisja").Value = "LAN"
                objRecordSet.Fields("Adres").Value = KodIP.Text
                objRecordSet.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                objRecordSet.Fields("Typ").Value = "E6"

                ' The KD-4 fields are written only when characters 5 and 6 of the frame caption
                ' are 00, which matches the Od4A test in Parametr_Click.
                If Mid(FrameKD4.Text, 5, 2) = "00" Then
                    objRecordSet.Fields("Ln0").Value = KD4Ln0.Text
                    objRecordSet.Fields("Ln1").Value = KD4Ln1.Text
                    objRecordSet.Fields("Ln2").Value = KD4Ln2.Text
                    objRecordSet.Fields("Ln3").Value = KD4Ln3.Text
                    objRecordSet.Fields("Par4").Value = ""

                    ' Each value becomes two digits by adding 100 and taking characters 2 and 3,
                    ' so 3 gives 103 and then 03. An empty combo leaves 00.
                    Par1 = "00"
                    If Len(KD4_przek1.Text) > 0 Then
                        Par1 = Mid(100 + CDec(KD4_przek1.Text), 2, 2)
                    End If
                    Par2 = "00"
                    If Len(KD4_przek2.Text) > 0 Then
                        Par2 = Mid(100 + CDec(KD4_przek2.Text), 2, 2)
                    End If
                    Par3 = "00"
                    If Len(KD4_przek3.Text) > 0 Then
                        Par3 = Mid(100 + CDec(KD4_przek3.Text), 2, 2)
                    End If
                    Par4 = "00"
                    If Len(KD4_przek4.Text) > 0 Then
                        Par4 = Mid(100 + CDec(KD4_przek4.Text), 2, 2)
                    End If
                    ' Par5 to Par20 have no controls for this device and are set to 00.
                    Par5 = "00"
                    Par6 = "00"
                    Par7 = "00"
                    Par8 = "00"
                    Par9 = "00"
                    Par10 = "00"
                    Par11 = "00"
                    Par12 = "00"
                    Par13 = "00"
                    Par14 = "00"
                    Par15 = "00"
                    Par16 = "00"
                    Par17 = "00"
                    Par18 = "00"
                    Par19 = "00"
                    Par20 = "00"

                End If

                ' The database row is updated before Wpisz_parametry_uzytkownika_X is called with
                ' the Par values set above.
                objRecordSet.Update()
                objRecordSet.Close()
                objConnection.Close()



                Wpisz_parametry_uzytkownika_X()
                FrameKD4.Visible = False


            ElseIf TypBR = "E5" Or _
                   TypBR = "C1" Or _
                   TypBR = "C4" Or _
                   TypBR = "C5" Then

            Else
                Dim objConnection As New ADODB.Connection
                Dim objRecordSet As ADODB.Recordset
                objConnection.Open(string_bazy)
                Dim Tresc_zapytania As String
                Tresc_zapytania = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                objRecordSet = New ADODB.Recordset
                objRecordSet.ActiveConnection = objConnection
                objRecordSet.Open(Tresc_zapytania, objConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                objRecordSet.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                objRecordSet.Update()
                objRecordSet.Close()
                objConnection.Close()
            End If
        End If
        ' Both save paths end by reloading the grid names, leaving append mode and clearing the
        ' yellow selection.
        Wpisz_nazwy_bramek()
        Polecenie = "nic"
        FrameKD4.Visible = False
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.White

    End Sub

    ''' <summary>
    ''' Enters append mode: the fields are highlighted yellow and cleared, and Polecenie is set last
    ''' so that Klawisz_Zapisz adds a row instead of editing one.
    ''' </summary>
    Private Sub Klawisz_Dodaj_linie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Dodaj_linie.Click
        On Error Resume Next
        KodIP.BackColor = System.Drawing.Color.Yellow
        Nazwa_urzadzenia.BackColor = System.Drawing.Color.Yellow
        Klawisz_Zapisz.BackColor = System.Drawing.Color.Yellow
        Polecenie = "nic"
        KodIP.Text = ""
        FrameKD4.Visible = False
        Nazwa_urzadzenia.Text = ""
        Me.Refresh()
        Polecenie = "dodaj linie"

    End Sub

    ''' <summary>
    ''' Removes the last row in Lp order, not the selected one, after an OK/Cancel prompt.
    ''' </summary>
    Private Sub Klawisz_usun_linie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_linie.Click
        On Error Resume Next

        FrameKD4.Visible = False
        Dim Ktora As Integer
        Ktora = 0
        ' This local Ktora shadows the field, so the selected controller stays set.
        Ktora = MsgBox("Czy chcesz usunąc ostatnią linię", MsgBoxStyle.OkCancel, "Zalvanix")
        If Ktora = MsgBoxResult.Ok Then
            Dim objConnection As New ADODB.Connection
            Dim objRecordSet As ADODB.Recordset
            objConnection.Open(string_bazy)
            Dim Tresc_zapytania As String
            Tresc_zapytania = "SELECT * FROM gate ORDER By Lp"
            objRecordSet = New ADODB.Recordset
            objRecordSet.ActiveConnection = objConnection
            objRecordSet.Open(Tresc_zapytania, objConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' On an empty table, MoveLast and Delete fail and are skipped, so nothing is removed.
            objRecordSet.MoveLast()
            objRecordSet.Delete()
            objRecordSet.Close()
            objConnection.Close()
            Wpisz_nazwy_bramek()
        End If
    End Sub

    ''' <summary>
    ''' Sets the clock of the selected device, probes it again and shows the reported date and time
    ''' in its grid row.
    ''' </summary>
    Private Sub Klawisz_Ustaw_czas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Ustaw_czas.Click
        On Error Resume Next

        ' This is the same 0 to 250 range check used by Parametr_Click.
        If (Ktora >= 0 And Ktora <= 250) = True Then
        Else
            MsgBox("Proszę wskazać linie", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        Ustaw_Czas_LAN_X()
        Test_linii_LAN_X()

        Tasma.Value = 0
        ' The reply counts as OK only when Od1A is EB. On any other reply the cells are cleared
        ' and Ktora is kept, so the user can retry without selecting the row again.
        If Od1A = "EB" Then
            Parametr.CurrentRow.Cells("Status").Value = "OK"
            Parametr.CurrentRow.Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
            Parametr.CurrentRow.Cells("Godzina").Value = Od9A & ":" & Od10A
        Else
            Parametr.CurrentRow.Cells("Status").Value = ""
            Parametr.CurrentRow.Cells("Data").Value = ""
            Parametr.CurrentRow.Cells("Godzina").Value = ""
            Exit Sub
        End If

        FrameKD4.Visible = False
        ' Setting 999 also makes this button refuse a second run until a row is clicked again.
        Ktora = "999"
    End Sub

    ''' <summary>
    ''' Leaves append mode without saving, reversing Klawisz_Dodaj_linie, and removes the yellow row
    ''' selection set by Parametr_Click.
    ''' </summary>
    Private Sub Klawisz_Anuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        On Error Resume Next
        KodIP.BackColor = System.Drawing.SystemColors.Window
        Nazwa_urzadzenia.BackColor = System.Drawing.SystemColors.Window
        Klawisz_Zapisz.BackColor = System.Drawing.SystemColors.Control
        Polecenie = "nic"
        Nazwa_urzadzenia.Text = ""
        Nazwa_urzadzenia.Refresh()
        KodIP.Text = ""
        FrameKD4.Visible = False
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

End Class
