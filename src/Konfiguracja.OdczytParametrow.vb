' Asks a device over UDP for a block of user parameters and copies the checked reply into the
' form's shared fields. Sprawdz_parametry_uzytkownika_X builds a 25-byte request, appends a
' checksum from LICZENIE_CCITT_ZALVANIX, sends it to AdresBR on port 1007, and polls Przyszlo_LAN,
' which the background Receivedata thread is expected to fill. A reply that passes the checksum is
' copied into Par1 to Par20. Otherwise the request is repeated after half a second, up to five
' sends, with Tasma showing progress. If every attempt fails, Blad_Odczytu_Danych is set to "tak".
Partial Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Sprawdz_parametry_uzytkownika_X()
        ' Errors do not stop the routine; each failing statement is skipped and execution goes on
        ' with the next one.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        Dim Ile_Razy_Powtorzyc_Odczyt As Integer
        Dim dane As Byte()
        ' Four retries after the first attempt, so at most five requests are sent before
        ' Blad_Odczytu_Danych becomes "tak".
        Ile_Razy_Powtorzyc_Odczyt = 4
        Tasma.Maximum = 4
        Tasma.Value = 0
Nastepna_proba:
        ' Each attempt starts by clearing the reply fields, so data left over from an earlier
        ' attempt can never pass the checksum comparison below.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
        Przyszlo_LAN = ""
        Dim bajt1 As String = "EB"
        Dim bajt2 As String = "BB"
        Dim bajt3 As String = "53"
        ' Byte 4 carries Ktora; the remaining bytes up to 23 are sent as zero.
        Dim bajt4 As String = Dec_Hex(Ktora)
        Dim bajt5 As String = "00"
        Dim bajt6 As String = "00"
        Dim bajt7 As String = "00"
        Dim bajt8 As String = "00"
        Dim bajt9 As String = "00"
        Dim bajt10 As String = "00"
        Dim bajt11 As String = "00"
        Dim bajt12 As String = "00"
        Dim bajt13 As String = "00"
        Dim bajt14 As String = "00"
        Dim bajt15 As String = "00"
        Dim bajt16 As String = "00"
        Dim bajt17 As String = "00"
        Dim bajt18 As String = "00"
        Dim bajt19 As String = "00"
        Dim bajt20 As String = "00"
        Dim bajt21 As String = "00"
        Dim bajt22 As String = "00"
        Dim bajt23 As String = "00"
        Dim bajt24 As String = "00"
        Dim bajt25 As String = "00"
        ' The checksum is computed over all 25 bytes with bytes 24 and 25 still "00"; the code
        ' then reads its result from CRC_H and CRC_L and puts it in those two bytes.
        LiczbaCCITTdoPoliczenia = bajt1 & bajt2 & bajt3 & bajt4 & bajt5 & bajt6 & bajt7 & bajt8 & bajt9 & bajt10 & bajt11 & bajt12 & bajt13 & bajt14 & bajt15 & bajt16 & bajt17 & bajt18 & bajt19 & bajt20 & bajt21 & bajt22 & bajt23 & bajt24 & bajt25
        LICZENIE_CCITT_ZALVANIX()
        bajt24 = Dec_Hex(CRC_H)
        bajt25 = Dec_Hex(CRC_L)
        Refresh()
        ' Each hex pair becomes one character, so Ramka holds exactly 25 characters, which are
        ' turned into bytes for sending.
        Dim Ramka As String = Chr(Hex_Dec(bajt1)) & Chr(Hex_Dec(bajt2)) & Chr(Hex_Dec(bajt3)) & Chr(Hex_Dec(bajt4)) & Chr(Hex_Dec(bajt5)) & Chr(Hex_Dec(bajt6)) & Chr(Hex_Dec(bajt7)) & Chr(Hex_Dec(bajt8)) & Chr(Hex_Dec(bajt9)) & Chr(Hex_Dec(bajt10)) & Chr(Hex_Dec(bajt11)) & Chr(Hex_Dec(bajt12)) & Chr(Hex_Dec(bajt13)) & Chr(Hex_Dec(bajt14)) & Chr(Hex_Dec(bajt15)) & Chr(Hex_Dec(bajt16)) & Chr(Hex_Dec(bajt17)) & Chr(Hex_Dec(bajt18)) & Chr(Hex_Dec(bajt19)) & Chr(Hex_Dec(bajt20)) & Chr(Hex_Dec(bajt21)) & Chr(Hex_Dec(bajt22)) & Chr(Hex_Dec(bajt23)) & Chr(Hex_Dec(bajt24)) & Chr(Hex_Dec(bajt25))
        Dim Odbiorca As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        Dim Watek As System.Threading.Thread
        ' The receiver thread is started before the send, and IsBackground keeps it from holding
        ' the process open at exit.
        Watek = New System.Threading.Thread(AddressOf Receivedata)
        Watek.IsBackground = True
        Watek.Start()
        dane = System.Text.Encoding.Default.GetBytes(Ramka)
        Client.Send(dane, dane.Length, Odbiorca)
        CzasStart = DateAndTime.Timer
        ' Waits up to two seconds. DateAndTime.Timer counts seconds since midnight, so the second
        ' condition ends the wait if the counter drops back at midnight.
        Do While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
            ' DoEvents keeps the form responsive and gives the receiver time to fill Przyszlo_LAN
            ' during the wait.
            Application.DoEvents()
            ' A reply is accepted only once it holds at least 25 characters and its first three
            ' bytes match the fixed header checked below.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid$(Przyszlo_LAN, 1, 1))) = "EB" And Hex(Asc(Mid$(Przyszlo_LAN, 2, 1))) = "AB" And Hex(Asc(Mid$(Przyszlo_LAN, 3, 1))) = "CD" Then
                    Od1A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 1, 1)))
                    Od2A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 2, 1)))
                    Od3A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 3, 1)))
                    Od4A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 4, 1)))
                    Od5A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 5, 1)))
                    Od6A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 6, 1)))
                    Od7A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 7, 1)))
                    Od8A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 8, 1)))
                    Od9A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 9, 1)))
                    Od10A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 10, 1)))
                    Od11A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 11, 1)))
                    Od12A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 12, 1)))
                    Od13A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 13, 1)))
                    Od14A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 14, 1)))
                    Od15A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 15, 1)))
                    Od16A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 16, 1)))
                    Od17A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 17, 1)))
                    Od18A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 18, 1)))
                    Od19A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 19, 1)))
                    Od20A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 20, 1)))
                    Od21A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 21, 1)))
                    Od22A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 22, 1)))
                    Od23A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 23, 1)))
                    Od24A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 24, 1)))
                    Od25A = Dec_Hex(Asc(Mid$(Przyszlo_LAN, 25, 1)))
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
                    ' The reply's checksum is computed over bytes 1 to 23 followed by two zero
                    ' bytes, the same layout used for the request, and is then compared with reply
                    ' bytes 24 and 25.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop
        Client.Close()
        ' The socket is closed and a new one is bound to local port 1007, so the next exchange
        ' starts on a fresh client.
        Client = New System.Net.Sockets.UdpClient(1007)
        ' If no valid reply arrived, Od24A and Od25A are still empty from the reset, so this check
        ' fails and the request is retried.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            ' The 20 bytes from position 4 to 23 become Par1 to Par20, still as the hex strings
            ' returned by Dec_Hex.
            Par1 = Od4A
            Par2 = Od5A
            Par3 = Od6A
            Par4 = Od7A
            Par5 = Od8A
            Par6 = Od9A
            Par7 = Od10A
            Par8 = Od11A
            Par9 = Od12A
            Par10 = Od13A
            Par11 = Od14A
            Par12 = Od15A
            Par13 = Od16A
            Par14 = Od17A
            Par15 = Od18A
            Par16 = Od19A
            Par17 = Od20A
            Par18 = Od21A
            Par19 = Od22A
            Par20 = Od23A
        Else
            If Ile_Razy_Powtorzyc_Odczyt = 0 Then
                Blad_Odczytu_Danych = "tak"
            Else
                Ile_Razy_Powtorzyc_Odczyt = Ile_Razy_Powtorzyc_Odczyt - 1
                ' Example: after the first failure the counter is 3 and the bar shows 1 of 4.
                ' After the fourth failure it is 0 and the bar shows 4. The fifth failure then
                ' sets the error flag.
                Tasma.Value = Tasma.Maximum - Ile_Razy_Powtorzyc_Odczyt
                Sleep(500)
                GoTo Nastepna_proba
            End If
        End If
        ' The progress bar is reset whether the read succeeded or failed.
        Tasma.Value = 0
    End Sub

End Class
