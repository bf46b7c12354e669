' Searches the raport event table for a date range, optionally narrowed to one card, one
' controller and one of its passages. The matching rows are shown with card numbers turned into
' staff names, and either those rows or a day-by-day entry and exit sheet for one person can be
' written to an Excel file. On load, the staff and controller lists are read into TabelaZa and
' TabelaBR from the database named by Zmienne_publiczne.string_bazy. Clicks on the grids store the
' chosen card, controller and passage in fields whose sentinel values mean no filter, and the
' search reads those fields. Export copies the grid TabelaRaport, so a search must run first,
' while the RCP sheet queries the database itself using the text boxes filled by a staff click.
' Every method runs under On Error Resume Next, so a failing statement is skipped and execution
' goes on with the next one.
Imports ADODB
Public Class Archiwum
    ''' <summary>
    ''' Controller filter for the search. The value 999 means any controller; otherwise it holds the
    ''' Num cell of the clicked TabelaBR row.
    ''' </summary>
    Private Ktora As String = "999"
    ''' <summary>
    ''' Passage filter for the search. The value 99 means any passage; otherwise it holds the
    ''' two-digit Nr of the clicked TabelaGS row, such as 02.
    ''' </summary>
    Private Ktory_GS As String = "99"
    ''' <summary>
    ''' Card filter for the search. FFFFFFFF means any card; otherwise it holds the NumKarty cell of
    ''' the clicked staff row.
    ''' </summary>
    Private Ktora_Karta As String = "FFFFFFFF"
    Dim Strona_Wydruku As Integer = 1
    Dim Ilosc_rekordow_do_wydrukowania As Integer = 0
    Private NrRecDruk As Integer = 0
    ''' <summary>
    ''' Target paths chosen in the save dialogs. Each is reset to empty first, so a cancelled dialog
    ''' leaves it empty and the matching writer is skipped.
    ''' </summary>
    Dim Scieszka_do_XLS As String = ""
    Dim Scieszka_do_RCP As String = ""
    ''' <summary>
    ''' Gives the 300 ms pauses after a file is deleted and after the sheet is created in both Excel
    ''' writers.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Private Sub Archiwum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Places the form at the top-left corner of the screen.
        Me.Location = New Point(0, 0)
        Me.Refresh()
        ' If the database cannot be opened, the skipped errors leave the grids empty rather than
        ' stopping the load.
        Wpisywanie_tabeli_zaloga()
        Wpisz_nazwy_bramek_bez_centrali()
    End Sub
    Private Sub TabelaZA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaZa.Click
        On Error Resume Next
        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaZa.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        ' The card goes to the search filter, and the number and name go to the text boxes that
        ' the RCP sheet requires.
        Ktora_Karta = TabelaZa.CurrentRow.Cells("NumKarty").Value
        txtNumerKarty.Text = TabelaZa.CurrentRow.Cells("NumKarty").Value
        txtNazwisko.Text = TabelaZa.CurrentRow.Cells("Nazwisko_Imie").Value
    End Sub
    Private Sub TabelaBR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaBR.Click
        On Error Resume Next
        ' Emptied first, so passages of the previously clicked controller never stay listed.
        TabelaGS.Rows.Clear()
        TabelaBR.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaBR.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Ktora = TabelaBR.CurrentRow.Cells("Num").Value
        ' A passage picked on the previous controller no longer filters the search.
        Ktory_GS = "99"
        TabelaGS.Visible = True
        ' Only non-empty passage cells become rows, numbered 00 to 03 by column, and that number
        ' becomes Ktory_GS on a passage click.
        If Len(TabelaBR.CurrentRow.Cells("Ln0").Value) > "0" Then
            TabelaGS.Rows.Add("00", TabelaBR.CurrentRow.Cells("Ln0").Value)
        End If
        If Len(TabelaBR.CurrentRow.Cells("Ln1").Value) > "0" Then
            TabelaGS.Rows.Add("01", TabelaBR.CurrentRow.Cells("Ln1").Value)
        End If
        If Len(TabelaBR.CurrentRow.Cells("Ln2").Value) > "0" Then
            TabelaGS.Rows.Add("02", TabelaBR.CurrentRow.Cells("Ln2").Value)
        End If
        If Len(TabelaBR.CurrentRow.Cells("Ln3").Value) > "0" Then
            TabelaGS.Rows.Add("03", TabelaBR.CurrentRow.Cells("Ln3").Value)
        End If
    End Sub
    Private Sub TabelaGS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaGS.Click
        On Error Resume Next
        ' Example: clicking the row numbered 02 makes the search add a prefix match of 02 on [GS].
        Ktory_GS = TabelaGS.CurrentRow.Cells("Nr").Value
        TabelaGS.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaGS.RowsDefaultCellStyle.SelectionForeColor = Color.Black
    End Sub
    Private Sub Klawisz_Koniec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Me.Close()
    End Sub
    Private Sub Klawisz_Wyczysc_raport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Only the report grid is emptied; the stored filters are kept.
        TabelaRaport.Rows.Clear()
    End Sub
    Private Sub Wpisywanie_tabeli_zaloga()
        On Error Resume Next
        Dim zapytanie As String = "SELECT * FROM zaloga ORDER BY Lp"
        ' Rows are shown unhighlighted until a staff click switches the selection colour to
        ' yellow.
        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaZa.Rows.Clear()
        TabelaZa.Refresh()
        Dim cnn As New ADODB.Connection
        cnn.Open(Zmienne_publiczne.string_bazy) 'wybor utworzonej bazy
        Dim rst As New ADODB.Recordset
        rst.ActiveConnection = cnn
        rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The State check ends the loop at once when Open failed and its error was skipped,
        ' instead of reading a closed recordset.
        While rst.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rst.EOF = False
            ' The surname and first name are joined into one cell, which a staff click reads back
            ' as Nazwisko_Imie. Cells follow the order Lp, name, Dzial, NumKarty.
            TabelaZa.Rows.Add(rst.Fields("Lp").Value, rst.Fields("Nazwisko").Value & " " & rst.Fields("Imie").Value, rst.Fields("Dzial").Value, rst.Fields("NumKarty").Value)
            rst.MoveNext()
        End While
        rst.Close()
        cnn.Close()
    End Sub
    Private Sub Wpisz_nazwy_bramek_bez_centrali()
        On Error Resume Next
        ' Cleared first, so a repeated load does not duplicate controllers.
        TabelaBR.Rows.Clear()
        Dim zapytanie As String = "SELECT * FROM gate ORDER By Lp"
        Dim cnn As New ADODB.Connection
        cnn.Open(Zmienne_publiczne.string_bazy) 'wybor utworzonej bazy
        Dim rst As New ADODB.Recordset
        rst.ActiveConnection = cnn
        rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        While rst.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rst.EOF = False
            ' All eight passage columns Ln0 to Ln7 are stored in the grid, but a controller click
            ' lists passages only from Ln0 to Ln3.
            TabelaBR.Rows.Add(rst.Fields("Num").Value, rst.Fields("Nazwa").Value, rst.Fields("Typ").Value, rst.Fields("Ln0").Value, rst.Fields("Ln1").Value, rst.Fields("Ln2").Value, rst.Fields("Ln3").Value, rst.Fields("Ln4").Value, rst.Fields("Ln5").Value, rst.Fields("Ln6").Value, rst.Fields("Ln7").Value)
            rst.MoveNext()
        End While
        rst.Close()
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Restores the no-filter sentinels and hides the selections again. The staff list is loaded
    ''' again, so a person can be picked for the next search or RCP sheet.
    ''' </summary>
    Private Sub Klawisz_Wyczysc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Wyczysc.Click
        On Error Resume Next
        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaZa.Refresh()
        TabelaBR.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaBR.Refresh()
        TabelaGS.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaGS.Refresh()
        Ktora = "999"
        Ktory_GS = "99"
        Ktora_Karta = "FFFFFFFF"
        ' After this, an export writes only the two date rows and a blank row, since it copies the
        ' grid.
        TabelaRaport.Rows.Clear()
        Wpisywanie_tabeli_zaloga()
    End Sub
    Private Sub Klawisz_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Szukaj.Click
        On Error Resume Next
        TabelaRaport.Rows.Clear()
        Dim Ktora_Data_Od As DateTime = Od_dnia.Value
        Dim Ktora_Data_Do As DateTime = Do_dnia.Value
        Dim Data_Od, Data_Do As Integer

        ' Builds a yyyymmdd number: adding 100 to the month or day and taking two characters pads
        ' it, so 7 March 2024 gives 103 to 03, 107 to 07, and 20240307. The time of day is
        ' dropped.
        Data_Od = Ktora_Data_Od.Year & Mid(Ktora_Data_Od.Month + 100, 2, 2) & Mid(Ktora_Data_Od.Day + 100, 2, 2)
        Data_Do = Ktora_Data_Do.Year & Mid(Ktora_Data_Do.Month + 100, 2, 2) & Mid(Ktora_Data_Do.Day + 100, 2, 2)
        ' Numeric yyyymmdd values order the same way as the dates, so this rejects an end day
        ' before the start day.
        If Data_Od > Data_Do Then
            MsgBox("Niewłaściwy zakres dat", vbCritical, "Zalvanix")
            Exit Sub
        End If


        ' [Data] holds yyyymmdd text, and equal-length digit strings compare as text in date
        ' order, so the range is inclusive of both days.
        Dim zapytanie As String = "SELECT * FROM raport WHERE [Data] >= '" & Data_Od & "' AND [Data] <= '" & Data_Do & "'"
        '*********************************************************************************************
        If Ktora_Karta = "FFFFFFFF" Then
        Else
            ' A prefix match, so an eight-character card also finds longer stored forms. Doubling
            ' single quotes keeps the value inside the SQL literal.
            zapytanie = zapytanie & " AND [NrKarty] LIKE '" & Replace(Ktora_Karta, "'", "''") & "%'"
        End If
        '*********************************************************************************************
        If Ktora = "999" Then
        Else
            ' The stored selection is matched against [Linia] in its Dec_Hex form and itself stays
            ' unchanged, so a repeated search converts it only once. The displayed value goes back
            ' through Hex_Dec below.
            zapytanie = zapytanie & " AND [Linia] LIKE '" & Replace(Zmienne_publiczne.Dec_Hex(Ktora), "'", "''") & "%'"
        End If
        '*********************************************************************************************
        If Ktory_GS = "99" Then
        Else
            ' Prefix match on the passage number stored in Ktory_GS.
            zapytanie = zapytanie & " AND [GS] LIKE '" & Replace(Ktory_GS, "'", "''") & "%'"
        End If

        ' The running number Licznik follows this Lp order.
        zapytanie = zapytanie & " Order by Lp"
        Dim Licznik As Integer = 1
        Dim Nr_karty, GS, Data, Czas, Linia, Zdarzenie As String

        Dim cnn As New ADODB.Connection
        cnn.Open(Zmienne_publiczne.string_bazy) 'wybor utworzonej bazy
        Dim rst As New ADODB.Recordset
        rst.ActiveConnection = cnn
        rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        While rst.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rst.EOF = False
            Nr_karty = ""
            Nr_karty = rst.Fields("NrKarty").Value

            ' Card values 00000001 to 00000008, in eight- or fourteen-character form, mark device
            ' events rather than cards, so no staff lookup is made for them.
            If Nr_karty = "00000001" Or Nr_karty = "00000001000000" Or _
                Nr_karty = "00000002" Or Nr_karty = "00000002000000" Or _
                Nr_karty = "00000003" Or Nr_karty = "00000003000000" Or _
                Nr_karty = "00000004" Or Nr_karty = "00000004000000" Or _
                Nr_karty = "00000005" Or Nr_karty = "00000005000000" Or _
                Nr_karty = "00000006" Or Nr_karty = "00000006000000" Or _
                Nr_karty = "00000007" Or Nr_karty = "00000007000000" Or _
                Nr_karty = "00000008" Or Nr_karty = "00000008000000" _
                Then
            Else
                ' Matches the full stored card or its first eight characters against both the
                ' current card NumKarty and the previous card PopKarta, so events of a replaced
                ' card still show the person.
                Dim zapytanie_osoby As String = "SELECT * FROM zaloga WHERE [NumKarty] LIKE '" & _
                                Replace(Nr_karty, "'", "''") & "' OR [PopKarta] LIKE '" & Replace(Nr_karty, "'", "''") & _
                                "' OR [NumKarty] LIKE '" & Replace(Mid(Nr_karty, 1, 8), "'", "''") & "' OR [PopKarta] LIKE '" & _
                                Replace(Mid(Nr_karty, 1, 8), "'", "''") & "' ORDER BY Lp"
                Dim Rs As ADODB.Recordset = New ADODB.Recordset
                Rs.Open(zapytanie_osoby, cnn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The first staff row by Lp wins. With no match, reading the empty recordset
                ' raises an error that is skipped, so the raw card number stays in the report.
                Nr_karty = Rs.Fields("Nazwisko").Value & " " & Rs.Fields("Imie").Value
                Rs.Close()
            End If

            GS = ""
            GS = rst.Fields("GS").Value
            ' A passage stored as X is shown blank.
            If GS = "X" Then
                GS = ""
            End If
            Data = ""
            ' Turns stored yyyymmdd into yyyy-mm-dd, for example 20240307 into 2024-03-07.
            Data = Mid(rst.Fields("Data").Value, 1, 4) & "-" & Mid(rst.Fields("Data").Value, 5, 2) & "-" & Mid(rst.Fields("Data").Value, 7, 2)
            Czas = ""
            ' Turns stored hhmm into hh:mm, for example 0712 into 07:12.
            Czas = Mid(rst.Fields("Godzina").Value, 1, 2) & ":" & Mid(rst.Fields("Godzina").Value, 3, 2)
            Linia = ""
            Linia = rst.Fields("Linia").Value
            Linia = Zmienne_publiczne.Hex_Dec(Linia)
            Zdarzenie = ""
            Zdarzenie = rst.Fields("Zdarz").Value
            ' Codes 1, 2, 3, 4 and 6 get a readable label and a blank event. Codes 5, 7 and 8 keep
            ' their raw number and event text.
            If Nr_karty = "00000001" Or Nr_karty = "00000001000000" Then
                Nr_karty = "kontaktron"
                Zdarzenie = ""
            ElseIf Nr_karty = "00000002" Or Nr_karty = "00000002000000" Then
                Nr_karty = "otwarte z komputera"
                Zdarzenie = ""
            ElseIf Nr_karty = "00000003" Or Nr_karty = "00000003000000" Then
                Nr_karty = "otwarte przyciskiem"
                Zdarzenie = ""
            ElseIf Nr_karty = "00000004" Or Nr_karty = "00000004000000" Then
                Nr_karty = "sabotaż"
                Zdarzenie = ""
            ElseIf Nr_karty = "00000006" Or Nr_karty = "00000006000000" Then
                Nr_karty = "otwarte przyciskiem - wejście"
                Zdarzenie = ""
            End If
            ' Seven cells in the column order that Eksport_danych writes to the sheet.
            TabelaRaport.Rows.Add(Licznik, Nr_karty, Data, Czas, Linia, GS, Zdarzenie)
            Licznik = Licznik + 1
            rst.MoveNext()
        End While
        rst.Close()
        cnn.Close()
        ' Counted after the loop, so the message also appears when the query itself failed.
        If TabelaRaport.RowCount = 0 Then
            MsgBox("Brak rekordów spełniających kryteria", vbInformation, "Zalvanix")
        End If
    End Sub
    Private Sub Klawisz_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Export.Click
        On Error Resume Next
        Scieszka_do_XLS = ""
        Dim myStream As Object
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.Filter = "Excel (*.xls)|*.xls"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.FileName = "Zdarzenia"
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' OpenFile creates the chosen file and it is closed at once, so only its path is kept.
            ' Eksport_danych then replaces it with the template.
            myStream = saveFileDialog1.OpenFile()
            If (Not myStream Is Nothing) Then
                Scieszka_do_XLS = saveFileDialog1.FileName
                myStream.Close()
            End If
        End If
        myStream = Nothing
        Me.Refresh()
        If Len(Scieszka_do_XLS) > 0 Then
            Eksport_danych()
        End If
    End Sub
    Private Sub Eksport_danych()
        On Error Resume Next
        Dim zapytanie As String
        Dim Ile_rekordow As Integer
        Dim I As Integer

        ' Removes the file left by the dialog so the template copy can take its place. Wz.xls is
        ' read from the current directory.
        Kill(Scieszka_do_XLS)
        Sleep(300)
        FileCopy(My.Computer.FileSystem.CurrentDirectory & "\Wz.xls", Scieszka_do_XLS)

        Dim cnn As New ADODB.Connection
        ' The Jet provider with Excel 8.0 properties opens the workbook as a database whose sheets
        ' act as tables.
        cnn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Scieszka_do_XLS & ";" & _
                 "Extended Properties=Excel 8.0;")
        Dim rst As New ADODB.Recordset
        ' Creates sheet Arkusz1 with seven text columns, whose names become the header row.
        zapytanie = "CREATE TABLE [Arkusz1$] (Lp NVarChar(50) NULL," & _
                "Nazwisko_Imię NVarChar(50) NULL," & _
                "Data NVarChar(50) NULL," & _
                "Godzina NVarChar(50) NULL," & _
                "Linia NVarChar(50) NULL," & _
                "Przejście NVarChar(50) NULL," & _
                "Uwagi NVarChar(50) NULL)"
        cnn.Execute(zapytanie)
        Sleep(300)
        ' Errors skipped so far are cleared. A missing template leaves the connection closed, so
        ' opening the sheet fails too, and any failure from here on is reported instead of success.
        Err.Clear()
        ' A static cursor with optimistic locking allows AddNew and Update on the sheet.
        rst.Open("Select * from [Arkusz1$]", cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Two rows carry the picker texts of the range, and an empty row separates them from the
        ' data.
        rst.AddNew()
        rst.Fields(0).Value = "Od dnia:"
        rst.Fields(1).Value = Od_dnia.Text
        rst.Update()
        rst.AddNew()
        rst.Fields(0).Value = "Do dnia:"
        rst.Fields(1).Value = Do_dnia.Text
        rst.Update()
        rst.AddNew()
        rst.Update()

        Ile_rekordow = "0"
        ' Copies every grid row, mapping cells 0 to 6 onto fields 0 to 6.
        For I = 0 To TabelaRaport.RowCount - 1
            rst.AddNew()
            rst.Fields(0).Value = TabelaRaport.Rows(I).Cells(0).Value
            rst.Fields(1).Value = TabelaRaport.Rows(I).Cells(1).Value
            rst.Fields(2).Value = TabelaRaport.Rows(I).Cells(2).Value
            rst.Fields(3).Value = TabelaRaport.Rows(I).Cells(3).Value
            rst.Fields(4).Value = TabelaRaport.Rows(I).Cells(4).Value
            rst.Fields(5).Value = TabelaRaport.Rows(I).Cells(5).Value
            rst.Fields(6).Value = TabelaRaport.Rows(I).Cells(6).Value
            rst.Update()
        Next I
        If Err.Number = 0 Then
            MsgBox("Dane zostały zapisane", vbInformation, "Zalvanix")
        Else
            MsgBox("Dane nie zostały zapisane", vbCritical, "Zalvanix")
        End If
        rst.Close()
        cnn.Close()
        Me.Refresh()
    End Sub
    Private Sub Klawisz_RCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_RCP.Click
        On Error Resume Next
        ' Compares the full picker values, time of day included, unlike the yyyymmdd check in the
        ' search.
        If Do_dnia.Value < Od_dnia.Value Then
            MsgBox("zły zakres dat", vbCritical, "Zalvanix")
            Exit Sub
        End If
        ' The name and card are filled only by a staff click, so a person must be picked first.
        If Len(txtNazwisko.Text) < 1 Then
            MsgBox("proszę wskazać osobę", vbCritical, "Zalvanix")
            Exit Sub
        End If
        If Len(txtNumerKarty.Text) < 1 Then
            MsgBox("brak numeru karty", vbCritical, "Zalvanix")
            Exit Sub
        End If
        Scieszka_do_RCP = ""
        Dim myStream As Object
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.Filter = "Excel (*.xls)|*.xls"
        saveFileDialog1.FilterIndex = 1
        ' The default file name is the person's name followed by the first ten characters of each
        ' picker's text.
        saveFileDialog1.FileName = txtNazwisko.Text & " " & Mid(Od_dnia.Text, 1, 10) & " " & Mid(Do_dnia.Text, 1, 10)
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            myStream = saveFileDialog1.OpenFile()
            If (Not myStream Is Nothing) Then
                Scieszka_do_RCP = saveFileDialog1.FileName
                myStream.Close()
            End If
        End If
        myStream = Nothing
        Me.Refresh()
        If Len(Scieszka_do_RCP) > 0 Then
            Zestawienie_RCP()
        End If
        ' Runs whether or not a sheet was written, so each new sheet needs a person picked again.
        TabelaZa.RowsDefaultCellStyle.SelectionBackColor = Color.White
        txtNumerKarty.Text = ""
        txtNazwisko.Text = ""
    End Sub
    Private Sub Zestawienie_RCP()
        On Error Resume Next
        Dim cnn2 As ADODB.Connection
        Dim Dzien As Date
        Dim Data As String
        Dim Rs As ADODB.Recordset
        Dim zapytanie As String
        Dim Dzien_Tygodnia As String
        Dim Ktora_Data As String
        '**************************************************************
        Kill(Scieszka_do_RCP)
        Sleep(300)
        ' Same template steps as Eksport_danych: the dialog's file has just been deleted, and the
        ' template is copied over it.
        FileCopy(My.Computer.FileSystem.CurrentDirectory & "\Wz.xls", Scieszka_do_RCP)

        Dim cnn As New ADODB.Connection
        cnn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Scieszka_do_RCP & ";" & _
                 "Extended Properties=Excel 8.0;")
        Dim Rs2 As ADODB.Recordset = New ADODB.Recordset
        ' Four ten-character columns: date, weekday, entry time and exit time.
        zapytanie = "CREATE TABLE [Arkusz1$] (Data NVarChar(10) NULL," & _
                "Dzien NVarChar(10) NULL," & _
                "Wejscie NVarChar(10) NULL," & _
                "Wyjscie NVarChar(10) NULL)"
        cnn.Execute(zapytanie)
        Sleep(300)
        ' As in Eksport_danych, only a failure from here on is reported instead of success.
        Err.Clear()
        Rs2.Open("Select * from [Arkusz1$]", cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        '**************************************************************
        '*****************************************************************************
        cnn2 = New ADODB.Connection
        zapytanie = ""
        ' A second connection to the event database, while cnn stays open on the workbook.
        cnn2.Open(Zmienne_publiczne.string_bazy) 'wybor utworzonej bazy
        Rs = New ADODB.Recordset
        Rs.ActiveConnection = cnn2
        '******************************************************************************
        Dzien = Od_dnia.Value
        ' Visits each day from the start date through the end date, writing exactly one sheet row
        ' per day.
        Do Until Dzien > Do_dnia.Value
            ' Converting the DayOfWeek value to String gives its number, 0 for Sunday through 6
            ' for Saturday, which the branches turn into Polish short names such as pn for Monday.
            Dzien_Tygodnia = Dzien.DayOfWeek
            If Dzien_Tygodnia = "1" Then
                Dzien_Tygodnia = "pn"
            ElseIf Dzien_Tygodnia = "2" Then
                Dzien_Tygodnia = "wt"
            ElseIf Dzien_Tygodnia = "3" Then
                Dzien_Tygodnia = "sd"
            ElseIf Dzien_Tygodnia = "4" Then
                Dzien_Tygodnia = "cz"
            ElseIf Dzien_Tygodnia = "5" Then
                Dzien_Tygodnia = "pt"
            ElseIf Dzien_Tygodnia = "6" Then
                Dzien_Tygodnia = "sb"
            ElseIf Dzien_Tygodnia = "0" Then
                Dzien_Tygodnia = "nd"
            End If
            ' The yyyymmdd form is used to query [Data], and the dashed form is what goes onto the
            ' sheet.
            Data = Dzien.Year & Mid(Dzien.Month + 100, 2, 2) & Mid(Dzien.Day + 100, 2, 2)
            Ktora_Data = Dzien.Year & "-" & Mid(Dzien.Month + 100, 2, 2) & "-" & Mid(Dzien.Day + 100, 2, 2)
            ' A prefix match on the card number, as in the search, so an eight-character card also
            ' finds the fourteen-character form stored from the controller. ORDER BY Lp makes the
            ' first and last rows the day's earliest and latest by Lp.
            zapytanie = "SELECT * FROM raport WHERE [NrKarty] LIKE '" & Replace(txtNumerKarty.Text, "'", "''") & "%' AND [Data] ='" & Data & "' ORDER BY Lp"
            '*********************************************************************************************
            Rs.Open(zapytanie, cnn2, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' The static cursor is what makes RecordCount a real count here; ADO may
            ' report -1 for other cursor types. The first row by Lp is written as the entry
            ' whenever the day has an event.
            If Rs.RecordCount > 0 Then
                Rs2.AddNew()
                Rs2.Fields(0).Value = Ktora_Data
                Rs2.Fields(1).Value = Dzien_Tygodnia
                Rs2.Fields(2).Value = Mid(Rs.Fields("Godzina").Value, 1, 2) & ":" & Mid(Rs.Fields("Godzina").Value, 3, 2)
                Rs2.Update()
            Else
                ' A day without events still gets its date and weekday, leaving both times empty.
                Rs2.AddNew()
                Rs2.Fields(0).Value = Ktora_Data
                Rs2.Fields(1).Value = Dzien_Tygodnia
                Rs2.Update()
            End If
            ' The exit is the last row by Lp, written onto the row just added, when the day has
            ' two or more events. Example: events at 0712, 1230 and 1545 give entry 07:12 and
            ' exit 15:45. One event gives an entry only.
            If Rs.RecordCount > 1 Then
                Rs.MoveLast()
                ' Changes the row added just above and saves it with a second Update.
                Rs2.Fields(3).Value = Mid(Rs.Fields("Godzina").Value, 1, 2) & ":" & Mid(Rs.Fields("Godzina").Value, 3, 2)
                Rs2.Update()
            End If
            ' Closed each day so the same recordset can be reopened for the next date.
            Rs.Close()
            Dzien = Dzien.AddDays(1)
        Loop
        ' Only errors raised after the Err.Clear above affect which message is shown.
        If Err.Number = 0 Then
            MsgBox("Dane zostały zapisane", vbInformation, "Zalvanix")
        Else
            MsgBox("Dane nie zostały zapisane", vbCritical, "Zalvanix")
        End If

        Rs2.Close()
        cnn.Close()
        cnn2.Close()
        Me.Refresh()
    End Sub
End Class
