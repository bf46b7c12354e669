' Holds the CRC and database helpers of the configuration form, plus the buttons that delete old
' reports and clear controller memory. The three CRC routines run the same bitwise CRC-CCITT over
' a string of hex digit pairs and leave the 16-bit result in the shared fields CRC_H and CRC_L for
' the caller to read. They differ only in where the hex text comes from and whether two zero bytes
' are appended. The database routines open an ADODB connection with string_bazy to fill the
' Parametr grid from table gate, to add a column to table zaloga, and to delete old rows from
' table raport. Every routine uses On Error Resume Next, so a failing step is skipped and
' execution continues.
Imports ADODB
Imports System
Imports System.IO.Ports
Imports System.Timers


Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the sixteen byte fields S1 to S16 into hex text, then computes a CRC-CCITT over it,
    ''' starting from &amp;HFFFF. The high byte ends in CRC_H and the low byte in CRC_L.
    ''' </summary>
    Private Sub LICZENIE_CCITT()
        ' A runtime error at any step moves on to the next statement, so bad input can leave CRC_H
        ' and CRC_L partly computed without any message.
        On Error Resume Next

        Dim Index As Int16
        Dim Bit As Int16
        Dim DlugoscK As Integer
        Dim CiagZnakow As String

        ' Hex drops leading zeros, so each byte is padded to two digits to keep the byte pairs
        ' aligned. For example, 10 gives "A", which becomes "0A".
        Dim StringS1 As String = Hex(S1)
        If Len(StringS1) < 2 Then
            StringS1 = "0" & StringS1
        End If

        Dim StringS2 As String = Hex(S2)
        If Len(StringS2) < 2 Then
            StringS2 = "0" & StringS2
        End If

        Dim StringS3 As String = Hex(S3)
        If Len(StringS3) < 2 Then
            StringS3 = "0" & StringS3
        End If

        Dim StringS4 As String = Hex(S4)
        If Len(StringS4) < 2 Then
            StringS4 = "0" & StringS4
        End If

        Dim StringS5 As String = Hex(S5)
        If Len(StringS5) < 2 Then
            StringS5 = "0" & StringS5
        End If

        Dim StringS6 As String = Hex(S6)
        If Len(StringS6) < 2 Then
            StringS6 = "0" & StringS6
        End If

        Dim StringS7 As String = Hex(S7)
        If Len(StringS7) < 2 Then
            StringS7 = "0" & StringS7
        End If

        Dim StringS8 As String = Hex(S8)
        If Len(StringS8) < 2 Then
            StringS8 = "0" & StringS8
        End If

        Dim StringS9 As String = Hex(S9)
        If Len(StringS9) < 2 Then
            StringS9 = "0" & StringS9
        End If

        Dim StringS10 As String = Hex(S10)
        If Len(StringS10) < 2 Then
            StringS10 = "0" & StringS10
        End If

        Dim StringS11 As String = Hex(S11)
        If Len(StringS11) < 2 Then
            StringS11 = "0" & StringS11
        End If

        Dim StringS12 As String = Hex(S12)
        If Len(StringS12) < 2 Then
            StringS12 = "0" & StringS12
        End If

        Dim StringS13 As String = Hex(S13)
        If Len(StringS13) < 2 Then
            StringS13 = "0" & StringS13
        End If

        Dim StringS14 As String = Hex(S14)
        If Len(StringS14) < 2 Then
            StringS14 = "0" & StringS14
        End If

        Dim StringS15 As String = Hex(S15)
        If Len(StringS15) < 2 Then
            StringS15 = "0" & StringS15
        End If

        Dim StringS16 As String = Hex(S16)
        If Len(StringS16) < 2 Then
            StringS16 = "0" & StringS16
        End If
        Dim ZnakSz As String
        ' When every field is below 256, this is 32 hex digits, or 16 bytes.
        CiagZnakow = StringS1 & StringS2 & StringS3 & StringS4 & StringS5 & StringS6 & StringS7 & StringS8 & StringS9 & StringS10 & StringS11 & StringS12 & StringS13 & StringS14 & StringS15 & StringS16

        ' Both bytes start at 255, so the 16-bit register starts as &HFFFF.
        CRC_H = 255
        CRC_L = 255
        ' Two zero bytes are appended so that the 16 message bits still inside the register are
        ' shifted all the way through before the result is read.
        CiagZnakow = CiagZnakow & "0000"
        DlugoscK = Len(CiagZnakow)

        Index = 1
        Do While Index <= DlugoscK
            ' Reads one byte per step as two hex digits. Hex_Dec gives its numeric value, and the
            ' bits are then taken most significant first.
            ZnakSz = Mid(CiagZnakow, Index, 2)
            ZnakSz = Hex_Dec(ZnakSz)
            Bit = 8
            Do While Bit > 0
                ' If the register's top bit is set, XOR with &H8810 before the shift and then add
                ' the inverted data bit. Together this equals shifting the data bit in and XORing
                ' with the polynomial &H1021. Example: with the top bit set and data bit 1, the
                ' low bit ends as 0 ^ 1 = 1, which matches (reg<<1|1) Xor &H1021.
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10

                    ' The top bit of CRC_L moves into the low bit of CRC_H, so the two bytes shift
                    ' as one 16-bit value.
                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    ' In this branch the data bit goes in inverted because the polynomial's low
                    ' bit 1 is folded in here.
                    If ZnakSz > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    ' XOR with 0 changes nothing. This branch is a plain 16-bit left shift that
                    ' brings the data bit in unchanged.
                    CRC_H = CRC_H Xor 0
                    CRC_L = CRC_L Xor 0

                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If ZnakSz > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                    End If
                End If
                ' Shifts the data byte left so the next bit becomes the one that the test against
                ' 127 reads.
                ZnakSz = (ZnakSz * 2) Mod 256
                Bit = Bit - 1
            Loop

            Index = Index + 2

        Loop
    End Sub

    ''' <summary>
    ''' Runs the same CRC as LICZENIE_CCITT, but over Od1A to Od16A joined as they are. Two zero
    ''' bytes are appended here too.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        Dim CiagZnakow As String
        ' Nothing is padded here, so each value must already be exactly two hex digits. Otherwise
        ' later pairs straddle two values.
        CiagZnakow = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A
        Dim DlugoscK As Integer
        CRC_H = 255
        CRC_L = 255
        CiagZnakow = CiagZnakow & "0000"
        DlugoscK = Len(CiagZnakow)
        Dim Index As Int16
        Dim Bit As Int16
        Dim ZnakSz As String
        Index = 1
        Do While Index <= DlugoscK
            ZnakSz = Mid(CiagZnakow, Index, 2)
            ZnakSz = Hex_Dec(ZnakSz)
            Bit = 8
            Do While Bit > 0
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10

                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If ZnakSz > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    CRC_H = CRC_H Xor 0
                    CRC_L = CRC_L Xor 0

                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If ZnakSz > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                    End If
                End If
                ZnakSz = (ZnakSz * 2) Mod 256
                Bit = Bit - 1
            Loop

            Index = Index + 2
        Loop
    End Sub


    ''' <summary>
    ''' Runs the same CRC over LiczbaCCITTdoPoliczenia, but appends no zero bytes. The result is the
    ''' register after exactly the given bytes, so the caller must add "0000" if it needs the same
    ''' result as the other two routines.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next

        Dim Index As Int16
        Dim Bit As Int16
        Dim ZnakSz As String

        CRC_H = 255
        CRC_L = 255

        Dim DlugoscK As Integer
        ' The string should hold an even number of hex digits. With an odd count, Mid returns a
        ' single final digit as the last byte.
        DlugoscK = Len(LiczbaCCITTdoPoliczenia)


        Index = 1
        Do While Index <= DlugoscK
            ZnakSz = Mid(LiczbaCCITTdoPoliczenia, Index, 2)
            ZnakSz = Hex_Dec(ZnakSz)
            Bit = 8
            Do While Bit > 0
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88
                    CRC_L = CRC_L Xor &H10

                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If ZnakSz > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    CRC_H = CRC_H Xor 0
                    CRC_L = CRC_L Xor 0

                    If CRC_L > 127 Then
                        CRC_H = (CRC_H * 2) Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = (CRC_H * 2) Mod 256
                    End If
                    If ZnakSz > 127 Then
                        CRC_L = (CRC_L * 2) Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = (CRC_L * 2) Mod 256
                    End If
                End If
                ZnakSz = (ZnakSz * 2) Mod 256
                Bit = Bit - 1
            Loop

            Index = Index + 2
        Loop
    End Sub

    ''' <summary>
    ''' Reloads the Parametr grid from table gate in Lp order. It adds a third cell only for gates
    ''' whose Status is "B".
    ''' </summary>
    Private Sub Wpisz_nazwy_bramek()
        On Error Resume Next

        Parametr.Rows.Clear()

        Dim zapytanie As String = "SELECT * FROM gate ORDER BY Lp"

        Dim cnn As ADODB.Connection = New ADODB.Connection
        cnn.Open(string_bazy)
        Dim rst As ADODB.Recordset = New ADODB.Recordset
        rst.ActiveConnection = cnn
        rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If rst.RecordCount > 0 Then
            ' Only the first record is checked. Prefixing "A" turns a Null or empty Num into plain
            ' "A", so such a row matches, as does the name "bez centrali". The match is deleted.
            If rst.Fields("Nazwa").Value = "bez centrali" Or ("A" & rst.Fields("Num").Value = "A") Then
                rst.Delete()
                rst.Update()
                rst.Close()
                ' The recordset is reopened so the loop below reads the table without the deleted
                ' row.
                rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            End If
        End If
        While rst.State = ADODB.ObjectStateEnum.adStateOpen AndAlso rst.EOF = False
            ' Prefixing "A" avoids an error on a Null Status; only a Status of exactly "B" gives
            ' "AB".
            If "A" & rst.Fields("Status").Value = "AB" Then
                Parametr.Rows.Add(rst.Fields("Num").Value, rst.Fields("Nazwa").Value, rst.Fields("Status").Value)
            Else
                Parametr.Rows.Add(rst.Fields("Num").Value, rst.Fields("Nazwa").Value)
            End If
            rst.MoveNext()
        End While

        rst.Close()
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Adds a column to table zaloga for the gate in the last grid row. The column name is "L"
    ''' followed by that row's first cell.
    ''' </summary>
    Private Sub Dodawanie_linii_do_pliku_zaloga()
        On Error Resume Next
        Dim Column1 As String = "0"
        Column1 = "L" & Parametr.Rows.Item(Parametr.RowCount - 1).Cells(0).Value

        Dim cnn As ADODB.Connection = New ADODB.Connection
        cnn.Open(string_bazy)

        ' For example, a last-row number of 5 gives "ALTER TABLE zaloga ADD L5 NVarChar(8) NULL".
        Dim zapytanie As String = "ALTER TABLE zaloga ADD " & Column1 & " NVarChar(8) NULL"

        ' If the column already exists or the cell is empty, the statement fails and the error is
        ' skipped, so the table is left unchanged.
        cnn.Execute(zapytanie)
        cnn.Close()

    End Sub
    '*************************************************************
    Private Sub Klawisz_Usun_raporty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_raporty.Click

        On Error Resume Next

        Dim DataDo As String

        Dim MsgB As Int32 = 0
        ' The first 10 characters of the date text are shown, which drops the time part.
        MsgB = MsgBox("Czy chcesz usunąć dane starsze niż " & Mid(CStr(Do_dnia.Value), 1, 10), vbYesNo, "Zalvanix")
        If MsgB = vbYes Then
        Else
            Exit Sub
        End If

        Dim dd As Date = Do_dnia.Value
        ' Builds yyyyMMdd text. Adding 100 and taking characters 2 to 3 pads to two digits, so
        ' month 3 gives 103, then "03".
        DataDo = Year(dd) & Mid(CStr(Month(dd) + 100), 2, 2) & Mid(CStr(Microsoft.VisualBasic.DateAndTime.Day(dd) + 100), 2, 2)

        ' The date is compared as text, so the right rows are selected only if [Data] is stored in
        ' the same yyyyMMdd form.
        Dim zapytanie As String = "SELECT * FROM raport WHERE [Data] < '" & DataDo & "' ORDER By Lp"

        Dim cnn As ADODB.Connection = New ADODB.Connection
        cnn.Open(string_bazy)
        Dim rst As ADODB.Recordset = New ADODB.Recordset
        rst.ActiveConnection = cnn
        rst.Open(zapytanie, cnn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The maximum is two above the record count, so the bar never reaches full while rows are
        ' being deleted.
        Tasma.Maximum = rst.RecordCount + 2
        Tasma.Value = 0
        Dim i As Integer = 0

        Do Until rst.State <> ADODB.ObjectStateEnum.adStateOpen OrElse rst.EOF = True
            i = i + 1
            Tasma.Value = i

            ' With an optimistic lock, each Delete takes effect immediately, and MoveNext then
            ' goes to the next matching row.
            rst.Delete()

            rst.MoveNext()
        Loop

        rst.Close()
        cnn.Close()
        MsgBox("Raporty zostały usunięte", MsgBoxStyle.Information, "Zalvanix")
        Tasma.Value = 0

    End Sub

    '*************************************************************

    Private Sub KD4_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KD4_kasowanie_zdarzen.Click
        On Error Resume Next
        ' Success is reported unless the flag reads "tak" afterwards.
        X_Kasowanie_Zdarzen_RAM()
        ' X_Kasowanie_Zdarzen_RAM sets Blad_Odczytu_Danych to "tak" when all its attempts fail.
        If Blad_Odczytu_Danych = "tak" Then
            MsgBox("Program nie może połączyć się z kontrolerem", MsgBoxStyle.Critical, "Zalvanix")
        Else
            MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

    '***************************************************************

    Private Sub KD4_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KD4_kasowanie_kart.Click
        On Error Resume Next
        Dim ok As Integer = 0
        ok = MsgBox("UWAGA:" & vbCrLf & _
                "program skasuje pamięć kart kontrolera" & vbCrLf & _
                "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")


        ' Card memory is cleared only after OK. Cancel or closing the box does nothing.
        If ok = vbOK Then
            X_Kasowanie_Kart()
        End If
    End Sub

End Class
