' Sends a 25-byte UDP request to a networked reader and checks the 25-byte reply with a 16-bit
' CRC, retrying when the check fails. It also holds two CRC routines: one over the S1..S16 values
' and one over the first sixteen received bytes. The request path builds a hex string, has
' LICZENIE_CCITT_ZALVANIX fill CRC_H and CRC_L, and converts everything to bytes. It then sends
' the request and polls Przyszlo_LAN while a background thread runs Receivedata. The reply is
' split into the shared Od1..Od25 and Od1A..Od25A fields, and the result is reported through
' Blad_Odczytu_Danych and the Tasma progress bar.
Imports System.Threading

Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs attempts in a loop until a reply's trailing two bytes match the CRC computed over its
    ''' first 23 bytes. Liczba_Prob starts at 4 and drops by one per failure, and the error flag is
    ''' set when a failure occurs at 0, so there are at most five attempts. Blad_Odczytu_Danych
    ''' reads "nie" on success and "tak" after the last failure.
    ''' </summary>
    Private Sub Co_na_adresie_LAN_X()
        Dim Send_buffer_byte() As Byte
        ' Any runtime error, such as a bad address string or a failed send, skips to the next
        ' statement instead of leaving the method.
        On Error Resume Next
        Dim Liczba_Prob As Integer
        Blad_Odczytu_Danych = "nie"
        ' The string "4" is converted implicitly to the integer 4.
        Liczba_Prob = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"

        While 1 = 1
            ' Every received field is cleared at the start of each attempt, so an unanswered
            ' attempt cannot reuse bytes from an earlier one.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
            Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0
            Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
            Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""
            Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = "" 'OD20A i 21 dla wag elektronicznych to wersja oprogramowania

            Dim Odbierz_Dane As Thread
            Dim Wysylanie As System.Net.IPEndPoint
            Dim STX, DST, SDLE, NrCzytnika, AdrH, AdrL, d1, d2, CRCL, CRCH As String '--CRC DLA WYMAGAJĄCYCH POLECEŃ Z ZALVANIX'U
            Dim d0, d3, d4, d5, d6, d7, d8, d9, d10, d11, d12, d13, d14, d15, d16 As String

            STX = "EB"
            DST = "BB"
            SDLE = "57"
            NrCzytnika = Dec_Hex(Ktora)
            AdrH = Dec_Hex(AdrHI)
            AdrL = Dec_Hex(AdrLO)
            d0 = "00"
            d1 = "00"
            d2 = "00" 'MOZE BYC I3 ALE NIE WAŻNA
            d3 = "00"
            d4 = "00"
            d5 = "00"
            d6 = "00"
            d7 = "00"
            d8 = "00"
            d9 = "00"
            d10 = "00"
            d11 = "00"
            d12 = "00"
            d13 = "00"
            d14 = "00"
            d15 = "00"
            d16 = "00"
            CRCH = "00"
            CRCL = "00"
            ' The CRC is computed over the 23 header and data bytes plus the two zero CRC
            ' placeholders, giving 50 hex digits.
            LiczbaCCITTdoPoliczenia = STX + DST + SDLE + NrCzytnika + AdrH + AdrL + d0 + d1 + d2 + d3 + d4 + d5 + d6 + d7 + d8 + d9 + d10 + d11 + d12 + d13 + d14 + d15 + d16 + CRCH + CRCL
            Call LICZENIE_CCITT_ZALVANIX()
            ' The frame carries the high byte of the CRC before the low.
            CRCH = Dec_Hex(CRC_H)
            CRCL = Dec_Hex(CRC_L)

            Me.Refresh()
            Tasma.Value = 2
            ' Each value is turned into a character with Chr and back into a byte with
            ' Encoding.Default. The bytes sent therefore depend on both using the same single-byte
            ' code page.
            Send_buffer_byte = System.Text.Encoding.Default.GetBytes(Chr(Hex_Dec(STX)) + Chr(Hex_Dec(DST)) + Chr(Hex_Dec(SDLE)) + Chr(Hex_Dec(NrCzytnika)) + Chr(Hex_Dec(AdrH)) + Chr(Hex_Dec(AdrL)) + Chr(Hex_Dec(d0)) + Chr(Hex_Dec(d1)) + Chr(Hex_Dec(d2)) + Chr(Hex_Dec(d3)) + Chr(Hex_Dec(d4)) + Chr(Hex_Dec(d5)) + Chr(Hex_Dec(d6)) + Chr(Hex_Dec(d7)) + Chr(Hex_Dec(d8)) + Chr(Hex_Dec(d9)) + Chr(Hex_Dec(d10)) + Chr(Hex_Dec(d11)) + Chr(Hex_Dec(d12)) + Chr(Hex_Dec(d13)) + Chr(Hex_Dec(d14)) + Chr(Hex_Dec(d15)) + Chr(Hex_Dec(d16)) + Chr(Hex_Dec(CRCH)) + Chr(Hex_Dec(CRCL)))
            Przyszlo_LAN = ""
            Wysylanie = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
            Odbierz_Dane = New Thread(AddressOf Receivedata)
            ' A background thread does not keep the process alive when the application exits.
            Odbierz_Dane.IsBackground = True
            Odbierz_Dane.Start()
            Client.Send(Send_buffer_byte, Send_buffer_byte.Length, Wysylanie)
            CzasStart = DateAndTime.Timer
            ' Waits up to two seconds. DateAndTime.Timer counts seconds since midnight, so the
            ' second condition ends the wait if the timer wraps to zero during it.
            While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                ' Keeps the form responsive and lets Przyszlo_LAN change while this loop spins on
                ' the UI thread.
                Application.DoEvents()
                ' Waits for at least 25 characters starting with 0xEB; only the first 25 are used
                ' and any extra are ignored.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))
                        Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))
                        Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))
                        Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))

                        Od1 = Hex_Dec(Od1A)
                        Od2 = Hex_Dec(Od2A)
                        Od3 = Hex_Dec(Od3A)
                        Od4 = Hex_Dec(Od4A)
                        Od5 = Hex_Dec(Od5A)
                        Od6 = Hex_Dec(Od6A)
                        Od7 = Hex_Dec(Od7A)
                        Od8 = Hex_Dec(Od8A)
                        Od9 = Hex_Dec(Od9A)
                        Od10 = Hex_Dec(Od10A)
                        Od11 = Hex_Dec(Od11A)
                        Od12 = Hex_Dec(Od12A)
                        Od13 = Hex_Dec(Od13A)
                        Od14 = Hex_Dec(Od14A)
                        Od15 = Hex_Dec(Od15A)
                        Od16 = Hex_Dec(Od16A)
                        Od17 = Hex_Dec(Od17A)
                        Od18 = Hex_Dec(Od18A)
                        Od19 = Hex_Dec(Od19A)
                        Od20 = Hex_Dec(Od20A)
                        Od21 = Hex_Dec(Od21A)
                        Od22 = Hex_Dec(Od22A)
                        Od23 = Hex_Dec(Od23A)
                        Od24 = Hex_Dec(Od24A)
                        Od25 = Hex_Dec(Od25A)
                        ' The CRC covers received bytes 1 through 23 plus a zero placeholder,
                        ' mirroring how the request CRC was built. The result is compared with
                        ' bytes 24 and 25 below.
                        LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"
                        Call LICZENIE_CCITT_ZALVANIX()
                        GoTo KONIEC
                    End If
                End If
            End While
KONIEC:

            Client.Close()
            ' The client is closed and rebound to local port 1007 after every attempt, whether or
            ' not a reply arrived.
            Client = New System.Net.Sockets.UdpClient(1007) 'AUTOMATYCZNIE ZOSTAWIAM PORT OTWARTY DO ODBIERANIA UDP
            ' An attempt with no usable reply still has empty Od24A and Od25A from the reset at
            ' the loop top, so it goes through the same mismatch path as a bad CRC.
            If Od24A + Od25A <> Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                If Liczba_Prob = 0 Then
                    Blad_Odczytu_Danych = "tak"

                    GoTo WYJSCIE_KONCOWE
                Else
                    Liczba_Prob = Liczba_Prob - 1
                    ' After the first failure the bar shows 4 - 3 = 1, but the next attempt sets
                    ' it back to 2.
                    Tasma.Value = Tasma.Maximum - Liczba_Prob
                    Call Sleep(500)
                End If
            Else
                GoTo WYJSCIE_KONCOWE
            End If
        End While
WYJSCIE_KONCOWE:
        ' The progress bar is cleared on both success and final failure.
        Tasma.Value = 0
    End Sub


    ''' <summary>
    ''' Computes the CRC of S1..S16 into the shared CRC_H and CRC_L. The computation starts from
    ''' 0xFFFF, runs over the bytes plus two zero bytes, and uses the 0x1021 polynomial one bit at a
    ''' time, most significant bit first.
    ''' </summary>
    Private Sub LICZENIE_CCITT()
        On Error Resume Next
        Dim Ch_T, Ch_B, Temp3, Temp4, Temp5, Temp6, Temp7, Temp8, Temp9, Temp10, Temp11, Temp12, Temp13, Temp14, Temp15, Temp16, LiczbaCCITT As String 'FUNKCJA LICZY CCITT
        Ch_T = Hex(S1)
        ' Padding to two digits keeps each value on a two-character boundary for the Mid slicing
        ' below. Each S value must be 0 to 255, or its hex takes more digits and shifts every
        ' later byte.
        If Len(Ch_T) < 2 Then
            Ch_T = "0" + Ch_T
        End If
        Ch_B = Hex(S2)
        If Len(Ch_B) < 2 Then
            Ch_B = "0" + Ch_B
        End If
        Temp3 = Hex(S3)
        If Len(Temp3) < 2 Then
            Temp3 = "0" + Temp3
        End If
        Temp4 = Hex(S4)
        If Len(Temp4) < 2 Then
            Temp4 = "0" + Temp4
        End If
        Temp5 = Hex(S5)
        If Len(Temp5) < 2 Then
            Temp5 = "0" + Temp5
        End If
        Temp6 = Hex(S6)
        If Len(Temp6) < 2 Then
            Temp6 = "0" + Temp6
        End If
        Temp7 = Hex(S7)
        If Len(Temp7) < 2 Then
            Temp7 = "0" + Temp7
        End If
        Temp8 = Hex(S8)
        If Len(Temp8) < 2 Then
            Temp8 = "0" + Temp8
        End If
        Temp9 = Hex(S9)
        If Len(Temp9) < 2 Then
            Temp9 = "0" + Temp9
        End If
        Temp10 = Hex(S10)
        If Len(Temp10) < 2 Then
            Temp10 = "0" + Temp10
        End If
        Temp11 = Hex(S11)
        If Len(Temp11) < 2 Then
            Temp11 = "0" + Temp11
        End If
        Temp12 = Hex(S12)
        If Len(Temp12) < 2 Then
            Temp12 = "0" + Temp12
        End If
        Temp13 = Hex(S13)
        If Len(Temp13) < 2 Then
            Temp13 = "0" + Temp13
        End If
        Temp14 = Hex(S14)
        If Len(Temp14) < 2 Then
            Temp14 = "0" + Temp14
        End If
        Temp15 = Hex(S15)
        If Len(Temp15) < 2 Then
            Temp15 = "0" + Temp15
        End If
        Temp16 = Hex(S16)
        If Len(Temp16) < 2 Then
            Temp16 = "0" + Temp16
        End If

        LiczbaCCITT = Ch_T + Ch_B + Temp3 + Temp4 + Temp5 + Temp6 + Temp7 + Temp8 + Temp9 + Temp10 + Temp11 + Temp12 + Temp13 + Temp14 + Temp15 + Temp16
        CRC_H = 255
        CRC_L = 255
        ' The two appended zero bytes push the whole message through the register, so what remains
        ' in CRC_H and CRC_L is the CRC itself.
        LiczbaCCITT = LiczbaCCITT + "0000"
        Dim Index, Ustawka As Short
        Dim Liczba As Integer
        Dim Slowo As String
        Liczba = Len(LiczbaCCITT)
        ' With 16 bytes plus the padding the string has 36 digits, which gives 18 bytes and 144
        ' bit steps.
        For Index = 1 To Liczba - 1 Step 2
            Slowo = Mid(LiczbaCCITT, Index, 2)
            ' Slowo is a String holding a decimal number, so the comparisons and arithmetic below
            ' work through implicit numeric conversion.
            Slowo = Hex_Dec(Slowo)
            For Ustawka = 8 To 1 Step -1
                ' With the top bit set, XORing 0x8810 before the shift is the same as XORing
                ' 0x1021 after it, because the inverted data bit supplies the final 1. Example
                ' from 0xFFFF with a 1 bit: H becomes 0x77 and L becomes 0xEF. Bit 7 of L carries
                ' into H to give 0xEF, and L shifts to 0xDE. The result is 0xEFDE, which equals
                ' (0xFFFE or 1) Xor 0x1021.
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88   '("X1000100000100001")
                    CRC_L = CRC_L Xor &H10
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    If Slowo > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    ' XOR with zero leaves both registers unchanged, so this branch only shifts.
                    CRC_H = CRC_H Xor &H0   '("X1000100000100001")
                    CRC_L = CRC_L Xor &H0
                    ' Bit 7 of the low byte moves into bit 0 of the high byte, joining the two
                    ' bytes into one 16-bit shift.
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    ' Here the data bit enters unchanged, while the branch above enters it
                    ' inverted.
                    If Slowo > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                    End If
                End If
                ' Moves the next data bit into the 128 position tested on the following step.
                Slowo = Slowo * 2 Mod 256
            Next
        Next
    End Sub

    ''' <summary>
    ''' Does the same bitwise CRC as LICZENIE_CCITT but over the first sixteen received bytes. It
    ''' overwrites the same CRC_H and CRC_L fields.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        Dim LiczbaCCITT As String
        Dim Index, Ustawka As Short
        Dim LiczbaLen As Integer
        Dim Slowo As String

        ' Each OdNA string must hold exactly two hex digits for the pairwise slicing to line up
        ' with bytes.
        LiczbaCCITT = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A
        CRC_H = 255
        CRC_L = 255
        LiczbaCCITT = LiczbaCCITT + "0000"
        LiczbaLen = Len(LiczbaCCITT)
        ' Sixteen bytes plus the "0000" padding give 36 digits, which is 18 passes of 8 bits.
        For Index = 1 To LiczbaLen - 1 Step 2
            Slowo = Mid(LiczbaCCITT, Index, 2)
            Slowo = Hex_Dec(Slowo)
            For Ustawka = 8 To 1 Step -1
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor &H88   '("X1000100000100001")
                    CRC_L = CRC_L Xor &H10
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    If Slowo > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    CRC_H = CRC_H Xor &H0   '("X1000100000100001")
                    CRC_L = CRC_L Xor &H0
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    If Slowo > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                    End If
                End If
                Slowo = Slowo * 2 Mod 256
            Next
        Next
    End Sub


End Class
