' Reads one selected gate line and writes the result into row Ktora of the Parametr grid. The
' line's address, type, status, parameters and names come from the gate table. Only an E6 device
' is contacted over LAN. For it, events are counted, read, analysed and cleared, then its clock is
' set and it is tested again. Shared fields such as Ktora, the Od values and Blad_Odczytu_Danych
' carry state between this sub and the LAN helpers. The end key sets Wcisniety_Koniec and closes
' the form.
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub Czytaj_wybrana()
        ' Errors skip only the failing statement, so a missing tmp file or gate row leaves the
        ' cleared values set below in place.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        ' Only rows 0 to 250 are handled; any other Ktora, such as -1 with no row selected, stops
        ' here.
        If (Ktora >= 0 And Ktora <= 250) Then
        Else
            MsgBox("Proszę wskazać linie", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        End If

        Dim sTmpPlik As String = Zmienne_publiczne.FolderPlikow & "\tmp.txt"
        ' The tmp file must be gone before reading; if it still exists after half a second, the
        ' read is aborted.
        Kill(sTmpPlik)
        Sleep(500)
        If My.Computer.FileSystem.FileExists(sTmpPlik) Then
            MsgBox("Nie został usunięty plik tymczasowy", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' yyyyMMdd from the date's parts, so it does not depend on the short date format.
        DataDzisiejsza = Today.Year & Mid(Today.Month + 100, 2, 2) & Mid(Today.Day + 100, 2, 2)
        AdresBR = "XX"
        ' Cleared so that a line that can't be read from gate is not contacted and shows ERR.
        TypBR = "XX" : StatusBR = "XX" : Od1A = ""

        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim kwerenda As String


        kwerenda = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
        conn = New ADODB.Connection
        conn.Open(Zmienne_publiczne.string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = conn
        rs.Open(kwerenda, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        AdresBR = rs.Fields("Adres").Value
        TypBR = rs.Fields("Typ").Value
        ' The A prefix turns a blocked status B into AB, and a row that cannot be read leaves the
        ' preset XX.
        StatusBR = "A" & rs.Fields("Status").Value
        Par_Prz = rs.Fields("Par1").Value
        Par_Max = rs.Fields("Par2").Value
        Par_Rez = rs.Fields("Par3").Value
        Par_Prg = rs.Fields("Par4").Value
        Par_Blo = rs.Fields("Par5").Value
        Par_Baj = rs.Fields("Par6").Value
        ' Each name is preset to x, so a field whose read fails keeps x instead of the previous
        ' line's value.
        NazwaKontrolera = "x"
        NazwaGS0 = "x"
        NazwaGS1 = "x"
        NazwaGS2 = "x"
        NazwaGS3 = "x"
        NazwaGS4 = "x"
        NazwaGS5 = "x"
        NazwaGS6 = "x"
        NazwaGS7 = "x"
        RodzajGS = "x"
        NazwaKontrolera = rs.Fields("Nazwa").Value
        NazwaGS0 = rs.Fields("Ln0").Value
        NazwaGS1 = rs.Fields("Ln1").Value
        NazwaGS2 = rs.Fields("Ln2").Value
        NazwaGS3 = rs.Fields("Ln3").Value
        NazwaGS4 = rs.Fields("Ln4").Value
        NazwaGS5 = rs.Fields("Ln5").Value
        NazwaGS6 = rs.Fields("Ln6").Value
        NazwaGS7 = rs.Fields("Ln7").Value
        RodzajGS = rs.Fields("HI").Value
        rs.Close()
        conn.Close()

        If StatusBR = "AB" Then
            Parametr.Rows(Ktora).Cells("Status").Value = "B"
            Parametr.Rows(Ktora).Cells("Data").Value = ""
            Parametr.Rows(Ktora).Cells("Godzina").Value = ""
            Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
            Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
        Else
            txtRekord.Text = "test urządzenia" : Me.Refresh()
            If TypBR = "E6" Then
                Test_linii_LAN_X() : If Blad_Odczytu_Danych = "tak" Then GoTo CZ1
                ' Event count from a 24-bit counter at 16 units per event: Od12=0, Od13=1, Od14=0
                ' gives 256/16 = 16.
                DoOdczytania.Text = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16 : DoOdczytania.Refresh()
                If DoOdczytania.Text = "0" Then GoTo CZ1

                txtRekord.Text = "czytanie zdarzeń" : Me.Refresh()
                If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
                Else
                    Czytanie_linii_LAN_X() : If Blad_Odczytu_Danych = "tak" Then GoTo CZ1
                    ' Events are cleared only after they have been read without error.
                    Kasowanie_Zdarzen_LAN_X()
                End If
                Odczytanych.Text = "" : Odczytanych.Refresh()
                DoOdczytania.Text = "" : DoOdczytania.Refresh()
                Analiza_odczytanych_zdarzen()

                txtRekord.Text = "kasowanie zdarzeń" : Me.Refresh()
                Kasowanie_Zdarzen_LAN_X()

                txtRekord.Text = "synchronizacja zegara" : Me.Refresh()
                Ustaw_Czas_LAN_X()

                txtRekord.Text = "test urządzenia" : Me.Refresh()
                ' Tested again so the Od values shown below reflect the cleared counter and the
                ' set clock.
                Test_linii_LAN_X()
            End If

' EB in Od1A marks a valid answer; anything else, including the value cleared before reading,
' gives ERR.
CZ1:        If Od1A = "EB" Then
                If TypBR = "E6" Then
                    Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                    Parametr.Rows(Ktora).Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
                    Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A

                    Dim Zajete As Integer = 0
                    Zajete = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = Zajete

                Else
                    Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                    Parametr.Rows(Ktora).Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
                    Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = (Od5 * 256 + Od4) / 8
                    ' The count is a 16-bit pointer over 8, and the fill is a percent of 4096 by
                    ' integer division: Od5=4, Od4=0 gives 1024/8 = 128 events and 12800\4096 = 3
                    ' %.
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = ((Od5 * 256 + Od4) / 8 * 100 \ 4096) & " %"
                End If
            Else : Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
            End If
        End If

        Parametr.Refresh()
        DoOdczytania.Text = "" : DoOdczytania.Refresh()
        Odczytanych.Text = "" : Odczytanych.Refresh()
        txtRekord.Text = "" : txtRekord.Refresh()
    End Sub


    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next

        ' The flag is set before the form closes, so it holds the end-key choice once the form is
        ' gone.
        Wcisniety_Koniec = "tak"
        Me.Refresh()
        Me.Close()
        Me.Refresh()
    End Sub

End Class
