' Event handlers for a form whose grid, Parametr, lists gate records. Clicking a row stores its
' Linia value in the shared Ktora, which serves both as the grid row index and as the Num looked
' up in the gate table. The click runs Sprawdz_jedna to refresh that row, and the two buttons then
' either read events through Czytaj_wybrana or set the clock through Ustaw_czas_jedna. Each button
' needs a prior click and puts Ktora back to the "999" sentinel afterwards. Both query helpers
' open an ADODB connection from string_bazy and copy record fields into shared variables; for type
' E6 gates they fill the row's Status, Data, Godzina, Zdarzen and Zajeta cells from the Od reply
' values.
Imports ADODB
Imports System.IO.File
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub Zdarzenia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Every routine here uses On Error Resume Next, so a failing statement is skipped and
        ' execution carries on with the next one.
        On Error Resume Next
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Refresh()

        ' "999" means no row is chosen; both buttons refuse to act while Ktora holds it.
        Ktora = "999"
        Parametr.Rows.Clear()
        Wpisz_nazwy_bramek()
        Za_ile_odczyt = 0
        Me.Refresh()

    End Sub



    Private Sub Parametr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Parametr.Click
        On Error Resume Next
        ' Reset before reading the clicked row, so that if reading the Linia cell fails and is
        ' skipped, the sentinel is what remains.
        Ktora = "999"
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Parametr.Refresh()
        ' The Linia value is later used directly as the row index into Parametr, so it has to
        ' match the row's position in the grid.
        Ktora% = Parametr.CurrentRow.Cells("Linia").Value
        Sprawdz_jedna()
    End Sub
    Private Sub Klawisz_Odczytaj_zdarzenia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Odczytaj_zdarzenia.Click
        On Error Resume Next

        ' A row must have been clicked first; otherwise the user is told to click a line and
        ' nothing is read.
        If Ktora <> "999" Then
            Czytaj_wybrana()
            Parametr.Rows(Ktora).Selected = True
            Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
            Parametr.Rows(Ktora).Selected = False
        Else
            MsgBox("Proszę kliknąć linię", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        Parametr.Refresh()
        ' Cleared after each run, so every further read or time setting needs a new click.
        Ktora = "999"
        Tasma.Value = "0"
    End Sub

    Private Sub Klawisz_Ustaw_czas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Ustaw_czas.Click
        On Error Resume Next
        If Ktora <> "999" Then
            Ustaw_czas_jedna()
            Parametr.Rows(Ktora).Selected = True
            Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
            Parametr.Rows(Ktora).Selected = False
        Else
            MsgBox("Proszę kliknąć linię", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Unlike reading events, setting the time turns every row's background white, not only the
        ' chosen one.
        For i% = 0 To Parametr.RowCount - 1
            Parametr.Rows(i%).DefaultCellStyle.BackColor = Color.White
        Next

        Parametr.Refresh()
        Ktora = "999"
        Tasma.Value = "0"
    End Sub

    Private Sub Ustaw_czas_jedna()
        On Error Resume Next

        Dim baza As Connection
        Dim baza_rs As Recordset
        Dim zapytanie As String
        ' Only the record whose Num equals Ktora matches.
        zapytanie = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
        Blad_Odczytu_Danych = "nie"

        baza = New Connection
        baza.Open(string_bazy)
        baza_rs = New Recordset
        baza_rs.ActiveConnection = baza
        baza_rs.Open(zapytanie, baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' Only the current first record of the result is read, and its fields go into shared
        ' variables that other routines also use.
        AdresBR = baza_rs.Fields("Adres").Value
        NazwaBR = baza_rs.Fields("Nazwa").Value
        StatusBR = baza_rs.Fields("Status").Value
        TypBR = baza_rs.Fields("Typ").Value
        Par_Prz = baza_rs.Fields("Par1").Value
        Par_Max = baza_rs.Fields("Par2").Value
        Par_Rez = baza_rs.Fields("Par3").Value
        Par_Prg = baza_rs.Fields("Par4").Value
        Par_Blo = baza_rs.Fields("Par5").Value
        Par_Baj = baza_rs.Fields("Par6").Value

        Nazwa0 = baza_rs.Fields("Ln0").Value
        Nazwa1 = baza_rs.Fields("Ln1").Value
        Nazwa2 = baza_rs.Fields("Ln2").Value
        Nazwa3 = baza_rs.Fields("Ln3").Value
        Nazwa4 = baza_rs.Fields("Ln4").Value
        Nazwa5 = baza_rs.Fields("Ln5").Value
        Nazwa6 = baza_rs.Fields("Ln6").Value
        Nazwa7 = baza_rs.Fields("Ln7").Value

        ' Reply values are cleared so that values left over from an earlier gate cannot pass the
        ' "EB" check below.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = ""

        ' Only a Status of "B" takes this branch, which shows "B" and blanks the other cells
        ' without running the gate test.
        If "A" & baza_rs.Fields("Status").Value = "AB" Then
            Parametr.Rows(Ktora).Cells("Status").Value = "B"
            Parametr.Rows(Ktora).Cells("Data").Value = ""
            Parametr.Rows(Ktora).Cells("Godzina").Value = ""
            Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
            Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
        Else
            ' Gates of any other type get no new values; their row is only recoloured further
            ' down.
            If TypBR = "E6" Then
                ' The time is set first, so the line test that follows reads back the state
                ' displayed in the row.
                Ustaw_Czas_LAN_X()

                Test_linii_LAN_X()
                ' Success needs both the "EB" marker in Od1A and Blad_Odczytu_Danych still being
                ' "nie"; any other outcome shows ERR with blank cells.
                If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                    Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                    Parametr.Rows(Ktora).Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
                    Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                    Dim zd% = 0
                    ' Od12, Od13 and Od14 form one 24-bit value divided by 16; for example 0, 32
                    ' and 0 give 8192 / 16 = 512. The / is a floating division, rounded when
                    ' stored into the Integer.
                    zd% = (((Od12 * 256 * 256) + (Od13 * 256) + Od14) / 16)
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = zd%
                    ' Percentage of 8192: with the same bytes, 512 * 100 = 51200, and integer
                    ' division by 8192 gives 6, shown as "6 %".
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = (CLng((Od12 * 256 * 256 + Od13 * 256 + Od14) / 16 * 100)) \ 8192 & " " & "%"

                Else
                    Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
                    Parametr.Rows(Ktora).Cells("Data").Value = ""
                    Parametr.Rows(Ktora).Cells("Godzina").Value = ""
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = ""

                End If


            End If

        End If
        Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
        Parametr.Refresh()
        baza_rs.Close()

        baza.Close()
        baza = Nothing
        baza_rs = Nothing
    End Sub

    Private Sub Sprawdz_jedna()
        On Error Resume Next


        Blad_Odczytu_Danych = "nie"
        Dim baza As Connection
        Dim baza_rs As Recordset
        Dim zapytanie As String
        ' Same lookup as in Ustaw_czas_jedna, but only the address, name, status and type are
        ' copied out.
        zapytanie = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "

        baza = New Connection
        baza.Open(string_bazy)
        baza_rs = New Recordset
        baza_rs.ActiveConnection = baza
        baza_rs.Open(zapytanie, baza, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        AdresBR = baza_rs.Fields("Adres").Value
        NazwaBR = baza_rs.Fields("Nazwa").Value
        StatusBR = baza_rs.Fields("Status").Value
        TypBR = baza_rs.Fields("Typ").Value

        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = ""

        If "A" & baza_rs.Fields("Status").Value = "AB" Then
            Parametr.Rows(Ktora).Cells("Status").Value = "B"
            Parametr.Rows(Ktora).Cells("Data").Value = ""
            Parametr.Rows(Ktora).Cells("Godzina").Value = ""
            Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
            Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
        Else
            If TypBR = "E6" Then

                Test_linii_LAN_X()
                If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                    Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                    Parametr.Rows(Ktora).Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
                    Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                    Dim zd% = 0
                    zd% = (((Od12 * 256 * 256) + (Od13 * 256) + Od14) / 16)
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = zd%
                    ' Zajeta is written only when Od5A is "00"; otherwise the cell keeps whatever
                    ' value it showed before.
                    If Od5A = "00" Then

                        Parametr.Rows(Ktora).Cells("Zajeta").Value = (zd% * 100) \ 8192 & " " & "%"
                    End If

                Else
                    Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
                    Parametr.Rows(Ktora).Cells("Data").Value = ""
                    Parametr.Rows(Ktora).Cells("Godzina").Value = ""
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = ""

                End If


            End If

        End If
        ' Unlike Ustaw_czas_jedna, this routine does not reset the row colour or refresh the grid.
        baza_rs.Close()


        baza.Close()

    End Sub
End Class
