' Runs a line test over the LAN. It builds a 25-byte request frame with a two-byte checksum, sends
' it by UDP to AdresBR on port 1007, and polls the shared Przyszlo_LAN string for a reply. Before
' each send it clears the form-level Od/OdA fields and starts a background thread running
' Receivedata. The fields are then filled from the reply as hex text and as numbers. A reply is
' accepted when its last two bytes match a checksum recomputed over its first 23, and after five
' failed sends Blad_Odczytu_Danych is set to "tak".
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form


    Private Sub Test_linii_LAN_X()
        ' With On Error Resume Next, a runtime error in any step (parsing, sending, reading the
        ' reply) skips only that statement, so the retry loop still runs to its end.
        On Error Resume Next

        Blad_Odczytu_Danych = "nie"
        ' Counts down the remaining retries; starting at 4 gives up to five sends, since the
        ' values 4, 3, 2 and 1 each lead to a retry and the send made at 0 is the last.
        Dim Liczba_Prob As Integer = 4

        Dim Dane As Byte()
        Tasma.Maximum = Liczba_Prob
        Tasma.Value = 0

        ' Every reply field and Przyszlo_LAN are cleared before each attempt, so data from an
        ' earlier attempt can't pass the checksum test below.
        Do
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
            Od17 = 0
            Od18 = 0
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
            Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
            Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
            Przyszlo_LAN = ""

            Dim Ramka As String ' - dane do wysłania

            Dim Watek As Threading.Thread
            Dim Odbiorca As System.Net.IPEndPoint

            Dim EB, BB, D2, D3, D4, D5, D6, D7, D8, CRC_H_txt, CRC_L_txt, D9, D10, D11, D12, D13, D14, D15, D16, D17, D18, D19, D20, D21, D22 As String

            EB = "EB"
            BB = "BB"
            D2 = "50"

            ' The fourth byte carries Ktora as hex, and every other payload byte stays zero.
            D3 = Dec_Hex(Ktora)

            D4 = "00"
            D5 = "00"
            D6 = "00"
            D7 = "00"
            D8 = "00"

            D9 = "00"
            D10 = "00"
            D11 = "00"
            D12 = "00"
            D13 = "00"
            D14 = "00"
            D15 = "00"
            D16 = "00"
            D17 = "00"
            D18 = "00"
            D19 = "00"
            D20 = "00"
            D21 = "00"
            D22 = "00"
            CRC_H_txt = "00"
            CRC_L_txt = "00"

            ' The checksum is computed over the whole frame as hex text with both checksum bytes
            ' set to "00"; CRC_H and CRC_L are read after the call and replace those two bytes.
            LiczbaCCITTdoPoliczenia = EB & BB & D2 & D3 & D4 & D5 & D6 & D7 & D8 & D9 & D10 & D11 & D12 & D13 & D14 & D15 & D16 & D17 & D18 & D19 & D20 & D21 & D22 & CRC_H_txt & CRC_L_txt
            LICZENIE_CCITT_ZALVANIX()

            CRC_H_txt = Dec_Hex(CRC_H)
            CRC_L_txt = Dec_Hex(CRC_L)

            Me.Refresh()

            ' Each two-digit hex string becomes one character, giving 25 in all: EB, BB, 50,
            ' Ktora, 19 zero bytes, checksum high, checksum low.
            Ramka = Chr(Hex_Dec(EB)) & Chr(Hex_Dec(BB)) & Chr(Hex_Dec(D2)) & Chr(Hex_Dec(D3)) & Chr(Hex_Dec(D4)) & Chr(Hex_Dec(D5)) & Chr(Hex_Dec(D6)) & Chr(Hex_Dec(D7)) & Chr(Hex_Dec(D8)) & Chr(Hex_Dec(D9)) & Chr(Hex_Dec(D10)) & Chr(Hex_Dec(D11)) & Chr(Hex_Dec(D12)) & Chr(Hex_Dec(D13)) & Chr(Hex_Dec(D14)) & Chr(Hex_Dec(D15)) & Chr(Hex_Dec(D16)) & Chr(Hex_Dec(D17)) & Chr(Hex_Dec(D18)) & Chr(Hex_Dec(D19)) & Chr(Hex_Dec(D20)) & Chr(Hex_Dec(D21)) & Chr(Hex_Dec(D22)) & Chr(Hex_Dec(CRC_H_txt)) & Chr(Hex_Dec(CRC_L_txt))

            Odbiorca = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)

            ' The receive thread is started before sending so an early reply can be picked up;
            ' IsBackground lets the process exit without waiting for it.
            Watek = New System.Threading.Thread(AddressOf Receivedata)
            Watek.IsBackground = True
            Watek.Start()

            Dane = System.Text.Encoding.Default.GetBytes(Ramka)
            Client.Send(Dane, Dane.Length, Odbiorca)


            ' Waits up to about 2 seconds; DateAndTime.Timer restarts at midnight, and the second
            ' condition ends the wait if it wraps below CzasStart - 1.
            CzasStart = DateAndTime.Timer
            Do While (CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1)  ' Timer = liczba sekund, które upłynęły od północy
                ' DoEvents keeps the form responsive while this thread polls.
                Application.DoEvents()
                ' A reply must hold at least 25 characters and start with byte EB; shorter or
                ' other data keeps the wait going.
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

                        ' Recomputes the checksum over reply bytes 1 to 23 with "0000" in place of
                        ' bytes 24 and 25, the same way the request was built, so CRC_H and CRC_L
                        ' now hold the expected value.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()

                        ' This leaves only the waiting loop; the accept-or-retry decision comes
                        ' after the socket reset.
                        Exit Do

                    End If
                End If
            Loop

            ' The socket is closed and rebound to local port 1007 after every attempt, whether or
            ' not a reply arrived.
            Client.Close()
            Client = New System.Net.Sockets.UdpClient(1007)

            ' Success when received bytes 24 and 25 equal the recomputed checksum; on a timeout
            ' Od24A and Od25A are still empty from the reset.
            If (Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then Exit Do

            ' Liczba_Prob is 0 here only after the fifth failed attempt, and the flag tells
            ' callers the read failed.
            If Liczba_Prob = 0 Then
                Blad_Odczytu_Danych = "tak"
                ' ------------------------------------------------------------------------------------ Koniec -- - -
                Exit Do
            End If

            Liczba_Prob -= 1
            ' After the first failure Liczba_Prob is 3, so Tasma shows 4 - 3 = 1 of 4.
            Tasma.Value = Tasma.Maximum - Liczba_Prob
            Sleep(500)
        Loop

        ' The progress bar is cleared on both success and failure.
        Tasma.Value = 0
    End Sub

End Class
