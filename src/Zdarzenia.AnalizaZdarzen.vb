Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Computes a 16-bit CRC over the hex text in Od1A to Od16A and leaves it in CRC_H (high byte)
    ''' and CRC_L (low byte). The register starts at FF FF, and each byte's bits are fed in from the
    ''' most significant end.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        Dim Licznik As Short
        Dim Licz As Short
        Dim Tn As Integer
        Dim Podzial As String
        Dim Fk As String
        Fk = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & _
             Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A
        CRC_H = 255 : CRC_L = 255

        ' The four zeros add two zero bytes, which push the last data bits fully through the
        ' register so the result can be read straight from CRC_H and CRC_L.
        Fk = Fk & "0000"

        Tn = Len(Fk) : Licznik = 1
Powtorz:
        ' Each pass takes one two-character hex pair, so the text must consist of whole pairs;
        ' Podzial then holds that byte as a number.
        Podzial = Mid(Fk, Licznik, 2) : Podzial = Hex_Dec(Podzial)
        Licz = 8
Zaczynamy_1:
        ' When the top bit of CRC_H is set, three steps together equal an XOR with 1021 hex after
        ' the shift: the XOR with 88 10 hex before the shift, the dropped top bit, and the
        ' inverted incoming bit below.
        If CRC_H > 127 Then
            CRC_H = CRC_H Xor 136
            CRC_L = CRC_L Xor 16
            ' The top bit of CRC_L is carried into the low bit of CRC_H as the 16-bit register
            ' shifts left.
            If CRC_L > 127 Then
                CRC_H = CRC_H * 2 Mod 256
                CRC_H = CRC_H + 1
            Else
                CRC_H = CRC_H * 2 Mod 256
            End If
            ' The current data bit enters the low bit of CRC_L; in this branch it goes in
            ' inverted.
            If Podzial > 127 Then
                CRC_L = CRC_L * 2 Mod 256
            Else
                CRC_L = CRC_L * 2 Mod 256
                CRC_L = CRC_L + 1
            End If
        Else
            CRC_H = CRC_H Xor 0
            CRC_L = CRC_L Xor 0
            If CRC_L > 127 Then
                CRC_H = CRC_H * 2 Mod 256
                CRC_H = CRC_H + 1
            Else
                CRC_H = CRC_H * 2 Mod 256
            End If
            If Podzial > 127 Then
                CRC_L = CRC_L * 2 Mod 256
                CRC_L = CRC_L + 1
            Else
                CRC_L = CRC_L * 2 Mod 256
            End If
        End If
        ' Moves the next data bit into the top position; after 8 rounds the byte is used up.
        Podzial = Podzial * 2 Mod 256
        Licz = Licz - 1
        If Licz > 0 Then GoTo Zaczynamy_1
        Licznik = Licznik + 2
        ' Licznik steps 1, 3, 5 and so on; for text of 36 characters the last pair starts at 35,
        ' which is still below Tn, so it is processed.
        If Licznik < Tn Then GoTo Powtorz
    End Sub

    ''' <summary>
    ''' Runs the same CRC as LICZENIE_CCITT_HEX but over LiczbaCCITTdoPoliczenia. The caller must
    ''' fill that text beforehand with hex pairs, including the trailing 0000; the result is left in
    ''' CRC_H and CRC_L.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next

        CRC_H = 255 : CRC_L = 255

        Dim Tn As Integer, Licz As Short, Licznik As Short
        Dim Podzial As String
        Tn = Len(LiczbaCCITTdoPoliczenia) : Licznik = 1
Powtorz:
        Podzial = Mid(LiczbaCCITTdoPoliczenia, Licznik, 2) : Podzial = Hex_Dec(Podzial)
        Licz = 8
Zaczynamy_1:
        If CRC_H > 127 Then
            CRC_H = CRC_H Xor 136
            CRC_L = CRC_L Xor 16
            If CRC_L > 127 Then
                CRC_H = CRC_H * 2 Mod 256
                CRC_H = CRC_H + 1
            Else
                CRC_H = CRC_H * 2 Mod 256
            End If
            If Podzial > 127 Then
                CRC_L = CRC_L * 2 Mod 256
            Else
                CRC_L = CRC_L * 2 Mod 256
                CRC_L = CRC_L + 1
            End If
        Else
            CRC_H = CRC_H Xor 0
            CRC_L = CRC_L Xor 0
            If CRC_L > 127 Then
                CRC_H = CRC_H * 2 Mod 256
                CRC_H = CRC_H + 1
            Else
                CRC_H = CRC_H * 2 Mod 256
            End If
            If Podzial > 127 Then
                CRC_L = CRC_L * 2 Mod 256
                CRC_L = CRC_L + 1
            Else
                CRC_L = CRC_L * 2 Mod 256
            End If
        End If
        Podzial = Podzial * 2 Mod 256
        Licz = Licz - 1
        If Licz > 0 Then GoTo Zaczynamy_1
        Licznik = Licznik + 2
        If Licznik < Tn Then GoTo Powtorz
    End Sub

    ''' <summary>
    ''' Formats a number as upper-case hex with at least two digits; for example, 10 gives "0A" and
    ''' 235 gives "EB", while values above 255 keep all their digits.
    ''' </summary>
    Function Dec_Hex(ByVal Znak)
        On Error Resume Next

        Dim H As String

        H = Hex(Znak)
        If Len(H) < 2 Then H = "0" & H

        Dec_Hex = H

    End Function

    ''' <summary>
    ''' Turns one or two hex characters into a number; for example, "EB" gives 14*16+11 = 235 and
    ''' "7" gives 7. Only the first two characters are read, and empty text gives 0.
    ''' </summary>
    Function Hex_Dec(ByVal Znak)
        On Error Resume Next

        Dim D As Short = 0, L1 As String, L2 As String

        If Len(Znak) > 1 Then
            L1 = Mid(Znak, 1, 1)
            ' Only upper-case A to F are mapped; a digit stays as text and is converted implicitly
            ' in the arithmetic below.
            If L1 = "A" Then
                L1 = 10
            ElseIf L1 = "B" Then
                L1 = 11
            ElseIf L1 = "C" Then
                L1 = 12
            ElseIf L1 = "D" Then
                L1 = 13
            ElseIf L1 = "E" Then
                L1 = 14
            ElseIf L1 = "F" Then
                L1 = 15
            End If
            L2 = Mid(Znak, 2, 1)
            If L2 = "A" Then
                L2 = 10
            ElseIf L2 = "B" Then
                L2 = 11
            ElseIf L2 = "C" Then
                L2 = 12
            ElseIf L2 = "D" Then
                L2 = 13
            ElseIf L2 = "E" Then
                L2 = 14
            ElseIf L2 = "F" Then
                L2 = 15
            End If
            D = L1 * 16 + L2
        Else
            If Len(Znak) = 1 Then
                L2 = Znak
                If L2 = "A" Then
                    L2 = 10
                ElseIf L2 = "B" Then
                    L2 = 11
                ElseIf L2 = "C" Then
                    L2 = 12
                ElseIf L2 = "D" Then
                    L2 = 13
                ElseIf L2 = "E" Then
                    L2 = 14
                ElseIf L2 = "F" Then
                    L2 = 15
                End If
                D = L2
            ElseIf Len(Znak) = 0 Then
                D = 0
            End If
        End If

        Hex_Dec = D

    End Function

    ''' <summary>
    ''' Reads the event records saved in tmp.txt twice: first to count them for the progress bar,
    ''' then to parse each one and add matching records to the raport table.
    ''' </summary>
    Private Sub Analiza_odczytanych_zdarzen()
        On Error Resume Next

        Dim kolejny_rek As String, Nr As String, Od1 As String
        Dim Typ As String, Linia As String, NrKarty As String, Gran As String, Komunikat As String, Uwagi As String
        Dim Data As String, Godzina As String, CRC_musi As String, CRC_jest As String, NrZdarzenia As String

        Dim ile_danych_czytam As Integer = 0
        FileOpen(5, FolderPlikow & "\tmp.txt", OpenMode.Input)
Liczenie_rekordow:     '''''''''''''''''''''''''''''''''' 
        kolejny_rek = ""
        ' At end of file Input fails, the error is skipped and kolejny_rek stays empty, so
        ' counting stops there or at the first record of 10 characters or fewer.
        Input(5, kolejny_rek)
        If Len(kolejny_rek) > 10 Then
            ile_danych_czytam = ile_danych_czytam + 1
            GoTo Liczenie_rekordow
        End If
        FileClose(5)

        ' With nothing to analyse, the progress frame, the bar and the database are left
        ' untouched.
        If ile_danych_czytam = 0 Then Exit Sub
        Ramka_analiza.Visible = True
        Ile_do_analizy.Text = ile_danych_czytam
        Rekord_analizowany.Text = ""
        Me.Refresh()
        Tasma.Minimum = 0 : Tasma.Maximum = ile_danych_czytam : Tasma.Value = 0

        ' Errors skipped while counting are cleared, so only failed database writes are counted.
        Dim Nie_zapisane As Integer = 0
        Err.Clear()
        Dim cn As New ADODB.Connection
        cn.Open(string_bazy)

        FileOpen(6, FolderPlikow & "\tmp.txt", OpenMode.Input)
        Dim rs As ADODB.Recordset
Analiza:     '''''''''''''''''''''''''''''
        Dim i As Integer
        ' i has no initializer, so it keeps its value across the jumps, and the label shows how
        ' many records came before this one.
        Rekord_analizowany.Text = i
        i = i + 1
        Rekord_analizowany.Refresh()
        kolejny_rek = ""
        Input(6, kolejny_rek)
        If Len(kolejny_rek) > 10 Then
            Nr = "" : Typ = "" : Linia = "" : NrKarty = "" : Gran = "" : Komunikat = "" : Uwagi = ""
            Data = "" : Godzina = "" : CRC_jest = "" : NrZdarzenia = ""
            ' Fields are taken from fixed positions in the hex text; a record not starting with EC
            ' leaves Nr empty and is not stored.
            If Mid(kolejny_rek, 1, 2) = "EC" Then
                Nr = Mid(kolejny_rek, 3, 2)
                Typ = Mid(kolejny_rek, 5, 2)
                Od1 = Mid(kolejny_rek, 7, 2)
                Linia = Mid(kolejny_rek, 9, 2)
                Gran = Mid(kolejny_rek, 11, 2)
                Komunikat = Mid(kolejny_rek, 12, 1)
                NrKarty = Mid(kolejny_rek, 13, 14)
                Data = "20" & Mid(kolejny_rek, 27, 6)
                Godzina = Mid(kolejny_rek, 33, 4)
                NrZdarzenia = Mid(kolejny_rek, 39, 2)

            End If

            rs = New ADODB.Recordset
            rs.ActiveConnection = cn 'przekazujemy strukturę obiektu cn do obiektu płaski plik
            ' The table is opened anew for each record and closed again below, even when nothing
            ' is inserted.
            rs.Open("raport", cn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)

            ' Only records whose second byte reads E6 are inserted, and Uwagi is always set to
            ' "0".
            If Nr = "E6" Then
                rs.AddNew()
                rs.Fields("Typ").Value = Typ
                rs.Fields("Linia").Value = Linia
                rs.Fields("NrKarty").Value = NrKarty
                rs.Fields("Data").Value = Data
                rs.Fields("Godzina").Value = Godzina
                rs.Fields("GS").Value = Gran
                rs.Fields("Zdarz").Value = NrZdarzenia
                rs.Fields("Uwagi").Value = "0"
                rs.Update()
            End If
            rs.Close()
            rs = Nothing
            ' A record counts once as not saved, however many of its steps failed, and the error
            ' is cleared so the next record starts clean.
            If Err.Number <> 0 Then Nie_zapisane = Nie_zapisane + 1 : Err.Clear()

            ' The second pass stops on the same length rule as the count, so Tasma reaches its
            ' Maximum when every counted record is done.
            Tasma.Value = Tasma.Value + 1
            GoTo Analiza
        End If

        cn.Close()

        FileClose(6)

        Tasma.Value = 0
        Ramka_analiza.Visible = False
        If Nie_zapisane > 0 Then MsgBox("Zdarzenia nie zostały zapisane w bazie: " & Nie_zapisane, MsgBoxStyle.Critical, "Zalvanix")

    End Sub

End Class
