' Sends one UDP request frame to the device at AdresBR, port 1007, and waits for a 25-byte reply
' whose CRC checks out, retrying up to five times. The request is built as hex-pair strings: a CRC
' is computed over them by LICZENIE_CCITT_ZALVANIX, and the pairs are then packed into characters
' and encoded to bytes. A background Receivedata thread and the wait loop share Przyszlo_LAN,
' which is the reply text the loop polls. Replies are split into the Od fields, and the outcome is
' reported through Blad_Odczytu_Danych and the Tasma progress bar.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.Net
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repeats one send-and-wait attempt until a reply passes its CRC check or the attempts run
    ''' out. After a success the received bytes remain in Od1..Od25.
    ''' </summary>
    Private Sub X_Kasowanie_Zdarzen_RAM()

        ' With On Error Resume Next, a runtime error anywhere skips to the next statement instead
        ' of ending the routine, so a bad reply does not stop the retries.
        On Error Resume Next
        Dim Liczba_Prob As Integer
        ' Resetting the flag here means a "tak" can only come from this call's last failed
        ' attempt.
        Blad_Odczytu_Danych = "nie"
        Dim WysyUDP() As Byte
        ' Five attempts in all: the Liczba_Prob = 0 test runs before the decrement, so Liczba_Prob
        ' goes 4, 3, 2, 1, 0.
        Liczba_Prob = "4"
        ' The bar range 0..4 matches the four decrements of Liczba_Prob, so it fills one step per
        ' failed attempt.
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do

            ' Clearing every reply field on each pass stops bytes from an earlier attempt, above
            ' all the CRC pair Od24A/Od25A, from passing the check after the wait loop.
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
            ' Emptying the shared reply buffer makes the wait loop react only to data that arrives
            ' after this send.
            Przyszlo_LAN = ""

            Dim Odbiorca As IPEndPoint
            Dim Watek As Thread
            Dim bajt1, bajt2, bajt3, bajt4, bajt5, bajt6, bajt7, bajt8, bajt9 As String
            Dim bajt10, bajt11, bajt12, bajt13, bajt14, bajt15, bajt16, bajt17, bajt18, bajt19, bajt20, bajt22, bajt21, bajt23 As String
            Dim Ramka, CRC_HH, CRC_LL As String

            bajt1 = "EB"
            bajt2 = "BB"
            bajt3 = "54"
            bajt4 = Dec_Hex(Ktora)
            bajt5 = "00"
            bajt6 = "00"
            bajt7 = "00"
            bajt8 = "00"
            bajt9 = "00"
            bajt10 = "00"
            bajt11 = "00"
            bajt12 = "00"
            bajt13 = "00"
            bajt14 = "00"
            bajt15 = "00"
            bajt16 = "00"
            bajt17 = "00"
            bajt18 = "00"
            bajt19 = "00"
            bajt20 = "00"
            bajt21 = "00"
            bajt22 = "00"
            bajt23 = "00"
            CRC_HH = "00"
            CRC_LL = "00"
            ' The CRC is taken over the full 25-pair hex string with the CRC field set to "0000".
            ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H
            ' and CRC_L.
            LiczbaCCITTdoPoliczenia = bajt1 & bajt2 & bajt3 & bajt4 & bajt5 & bajt6 & bajt7 & bajt8 & bajt9 & bajt10 & bajt11 & bajt12 & bajt13 & bajt14 & bajt15 & bajt16 & bajt17 & bajt18 & bajt19 & bajt20 & bajt21 & bajt22 & bajt23 & CRC_HH & CRC_LL 'obliczamy CRC
            Call LICZENIE_CCITT_ZALVANIX()
            CRC_HH = Dec_Hex(CRC_H)
            CRC_LL = Dec_Hex(CRC_L)
            Me.Refresh()
            ' Each hex pair becomes one character through Chr; Encoding.Default.GetBytes then
            ' turns the 25 characters back into the byte frame.
            Ramka = (Chr(Hex_Dec(bajt1)) & Chr(Hex_Dec(bajt2)) & Chr(Hex_Dec(bajt3)) & Chr(Hex_Dec(bajt4)) & Chr(Hex_Dec(bajt5)) & Chr(Hex_Dec(bajt6)) & Chr(Hex_Dec(bajt7)) & Chr(Hex_Dec(bajt8)) & Chr(Hex_Dec(bajt9)) & Chr(Hex_Dec(bajt10)) & Chr(Hex_Dec(bajt11)) & Chr(Hex_Dec(bajt12)) & Chr(Hex_Dec(bajt13)) & Chr(Hex_Dec(bajt14)) & Chr(Hex_Dec(bajt15)) & Chr(Hex_Dec(bajt16)) & Chr(Hex_Dec(bajt17)) & Chr(Hex_Dec(bajt18)) & Chr(Hex_Dec(bajt19)) & Chr(Hex_Dec(bajt20)) & Chr(Hex_Dec(bajt21)) & Chr(Hex_Dec(bajt22)) & Chr(Hex_Dec(bajt23)) & Chr(Hex_Dec(CRC_HH)) & Chr(Hex_Dec(CRC_LL)))
            Odbiorca = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
            ' The receive thread is started before the send, so it is already running when a reply
            ' comes back.
            Watek = New Thread(AddressOf Receivedata)
            Watek.IsBackground = True
            Watek.Start()
            WysyUDP = System.Text.Encoding.Default.GetBytes(Ramka)
            Client.Send(WysyUDP, WysyUDP.Length, Odbiorca)
            CzasStart = DateAndTime.Timer
            ' The loop waits up to two seconds after CzasStart. Because DateAndTime.Timer counts
            ' seconds since midnight, the second test ends the wait early if the counter wraps
            ' back to zero.
            While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                System.Windows.Forms.Application.DoEvents()
                ' More than 24 characters means a full 25-byte frame is present. The first
                ' character must be the EB header before the frame is decoded.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                        ' Each received character is stored twice: as a hex string (OdNA) for the
                        ' CRC input, and below as a number (OdN).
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

                        ' This repeats the sender's method: the 23 data pairs are followed by
                        ' "0000" in place of the received CRC. The recomputed value lands in CRC_H
                        ' and CRC_L.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"                   'obliczamy CRC
                        Call LICZENIE_CCITT_ZALVANIX()
                        Exit While
                    End If

                End If
            End While
            Client.Close()

            ' The client is closed and recreated on local port 1007 after every attempt, so the
            ' next send starts with a fresh socket.
            Client = New UdpClient(1007)
            ' If no frame was decoded, Od24A and Od25A are still the empty strings set at the top
            ' of this pass.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit Do
            ' The zero test comes before the decrement, so the flag is set only once the fifth
            ' attempt has failed.
            If Liczba_Prob = 0 Then Blad_Odczytu_Danych = "tak" : Exit Do
            Liczba_Prob = Liczba_Prob - 1
            ' Example: after the second failure Liczba_Prob is 2, so the bar shows 4 - 2 = 2.
            Tasma.Value = Tasma.Maximum - Liczba_Prob
            ' Pauses before the next attempt so the device has time before it is asked again.
            Sleep(500)

        Loop
        ' The bar is returned to empty whether the loop ended on success or on failure.
        Tasma.Value = 0

    End Sub

End Class
