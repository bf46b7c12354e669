' Sends a 25-byte test frame for unit Ktora to the device at AdresBR on UDP port 1007, then waits
' up to two seconds for a reply and unpacks it into the form's shared Od fields. The request has
' the header EB BB AF, the unit number, a mod-256 sum, the CRC left by LICZENIE_CCITT, and a
' second CRC from LICZENIE_CCITT_ZALVANIX in its last two bytes. The reply is polled from
' Przyszlo_LAN while a background thread runs Receivedata and DoEvents keeps the form alive. Two
' reply layouts are accepted. All state lives in class fields such as S1–S16, CRC_H/CRC_L and
' LiczbaCCITTdoPoliczenia, so the CRC routines must run in the order shown.
Imports System.Data.OleDb
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ' ******************************************************************************************************************************
    Private Sub Test_linii_LAN_NOWY()
        ' Any runtime error skips only the failing statement and execution continues. For example,
        ' if AdresBR does not parse, Odbiorca stays Nothing, the Send fails silently, and the wait
        ' loop still runs for its full timeout.
        On Error Resume Next
        ' Przyszlo_LAN is the buffer the wait loop polls for the reply, so it must be empty before
        ' the frame is sent. Otherwise stale data would be parsed as the answer.
        Przyszlo_LAN = ""
        Blad_Odczytu_Danych = "nie"
        Dim wysylka() As Byte

        Dim bajt4 As String
        Tasma.Maximum = 3
        Tasma.Value = "0"
        ' Only Od1–Od18 and Od1A–Od18A are cleared here. Od19–Od25 keep their previous values
        ' until a binary reply overwrites them.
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

        Przyszlo_LAN = ""
        ' S1–S16 mirror the frame bytes as numbers so that the checksum and LICZENIE_CCITT can
        ' work on them. 235, 187 and 175 are the header bytes EB, BB and AF.
        S1 = 235
        S2 = 187
        S3 = 175
        S4 = Ktora
        S5 = 0
        S6 = 0
        S7 = 0
        S8 = 0
        S9 = 0
        S10 = 0
        S11 = 0
        S12 = 0
        S13 = 0
        S14 = 0
        S15 = 0
        ' Additive checksum of the first fifteen bytes, kept to one byte. For example, with Ktora
        ' = 1 the sum is 235+187+175+1 = 598, and 598 Mod 256 = 86, which is 0x56.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        ' Sets CRC_H and CRC_L, which become bajt17 and bajt18 below.
        LICZENIE_CCITT()

        Przyszlo_LAN = ""

        Dim bajt1 As String
        Dim bajt2 As String
        Dim bajt3 As String
        Dim Ramka As String
        Dim Watek As System.Threading.Thread
        bajt1 = "EB"
        bajt2 = "BB"
        bajt3 = "AF"
        ' Byte 4 addresses the unit under test. Its value must fit in one byte, because it goes
        ' out through Chr.
        bajt4 = Dec_Hex(Ktora)
        Dim bajt5 As String
        Dim bajt6 As String
        Dim bajt7 As String
        Dim bajt8 As String
        Dim bajt9 As String

        bajt5 = "00"
        bajt6 = "00"
        bajt7 = "00"
        bajt8 = "00"
        bajt9 = "00"

        Dim bajt10 As String
        Dim bajt11 As String
        Dim bajt12 As String
        Dim bajt13 As String
        Dim bajt14 As String
        Dim bajt15 As String
        Dim bajt16 As String
        Dim bajt17 As String
        Dim bajt18 As String
        Dim bajt19 As String
        bajt10 = "00"
        bajt11 = "00"
        bajt12 = "00"
        bajt13 = "00"
        bajt14 = "00"
        bajt15 = "00"
        ' The checksum and the first CRC sit at bytes 16–18 and are therefore part of the data
        ' covered by the second CRC.
        bajt16 = Dec_Hex(S16)
        bajt17 = Dec_Hex(CRC_H)
        bajt18 = Dec_Hex(CRC_L)
        bajt19 = "00"

        Dim bajt20 As String
        Dim bajt21 As String
        Dim bajt22 As String
        Dim bajt23 As String
        Dim bajt24 As String
        Dim bajt25 As String

        ' CRC  EB            BB            AF           Numer.Czuj      Zakres

        bajt20 = "00"
        bajt21 = "00"
        bajt22 = "00"
        bajt23 = "00"
        bajt24 = "00"
        bajt25 = "00"
        ' 25 hex pairs in send order; bajt24 and bajt25 are still "00" here, so the CRC is computed
        ' over the frame with its last two bytes zeroed.
        LiczbaCCITTdoPoliczenia = bajt1 & bajt2 & bajt3 & bajt4 &
        bajt5 & bajt6 & bajt7 & bajt8 & bajt9 & bajt10 & bajt11 & bajt12 & bajt13 & bajt14 & bajt15 & bajt16 & bajt17 & bajt18 & bajt19 & bajt20 & bajt21 & bajt22 & bajt23 & bajt24 & bajt25

        ' This call overwrites CRC_H and CRC_L, so bajt17 and bajt18 must already hold the first CRC
        ' from LICZENIE_CCITT by this point.
        LICZENIE_CCITT_ZALVANIX()

        bajt24 = Dec_Hex(CRC_H)
        bajt25 = Dec_Hex(CRC_L)
        Me.Refresh()
        ' Each hex pair is turned back into a character with that code. The frame is then carried
        ' as a string until it is encoded for sending.
        Ramka = Chr(Hex_Dec(bajt1)) & Chr(Hex_Dec(bajt2)) & Chr(Hex_Dec(bajt3)) & Chr(Hex_Dec(bajt4)) & Chr(Hex_Dec(bajt5)) & Chr(Hex_Dec(bajt6)) & Chr(Hex_Dec(bajt7)) & Chr(Hex_Dec(bajt8)) & Chr(Hex_Dec(bajt9)) & Chr(Hex_Dec(bajt10)) & Chr(Hex_Dec(bajt11)) & Chr(Hex_Dec(bajt12)) & Chr(Hex_Dec(bajt13)) & Chr(Hex_Dec(bajt14)) & Chr(Hex_Dec(bajt15)) & Chr(Hex_Dec(bajt16)) & Chr(Hex_Dec(bajt17)) & Chr(Hex_Dec(bajt18)) & Chr(Hex_Dec(bajt19)) & Chr(Hex_Dec(bajt20)) & Chr(Hex_Dec(bajt21)) & Chr(Hex_Dec(bajt22)) & Chr(Hex_Dec(bajt23)) & Chr(Hex_Dec(bajt24)) & Chr(Hex_Dec(bajt25))


        Dim Odbiorca As System.Net.IPEndPoint

        ' Device address taken from AdresBR. Port 1007 is the same port the fresh local client is
        ' bound to at the end of this method.
        Odbiorca = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        ' The receive thread is started before the send so that it is already running when a fast
        ' reply comes back.
        Watek = New System.Threading.Thread(AddressOf Receivedata)
        Watek.IsBackground = True
        Watek.Start()
        ' Encoding.Default maps each character back to a byte through the system ANSI code page.
        wysylka = System.Text.Encoding.Default.GetBytes(Ramka)
        Client.Send(wysylka, wysylka.Length, Odbiorca)

        ' DateAndTime.Timer counts seconds since midnight. It is the basis for the timeout below.
        CzasStart = DateAndTime.Timer
        Tasma.Value = 1
        Me.Refresh()

        ' The first test gives a two-second window. The second test ends the loop if Timer wraps
        ' at midnight. For example, with CzasStart = 86399.5 and Timer = 0.3 after midnight, 0.3
        ' is not greater than 86398.5, so the loop exits instead of waiting most of a day.
        While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
            Application.DoEvents()
            ' A reply needs at least 25 characters before either layout is tried.
            If Len(Przyszlo_LAN) > 24 Then
                ' Asc reads only the first character of the two taken by Mid, so this branch means
                ' the reply starts with the raw byte 0xEB and each character is one frame byte.
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                    ' In the binary layout all 25 bytes are copied both as hex text (OdNA) and as
                    ' numbers (OdN).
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

                    ' The CRC is recomputed over the first 23 received bytes with the last two
                    ' forced to zero, matching how the outgoing frame was built. The result is
                    ' left in CRC_H and CRC_L.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit While
                Else
                    ' This layout is reached only when the first character is not 0xEB. Each
                    ' character then carries one hex digit as a value from 0 to 15, because Hex
                    ' does not pad. For example, characters 0x0E and 0x0B give "E" & "B" = "EB".
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) = "EB" Then
                        ' Pairs of digit characters form one byte each, so 36 characters yield
                        ' Od1–Od18.
                        Od1A = Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                        Od2A = Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od3A = Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od4A = Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od5A = Hex(Asc(Mid(Przyszlo_LAN, 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od6A = Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od7A = Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od8A = Hex(Asc(Mid(Przyszlo_LAN, 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od9A = Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od10A = Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od11A = Hex(Asc(Mid(Przyszlo_LAN, 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od12A = Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od13A = Hex(Asc(Mid(Przyszlo_LAN, 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 26, 1)))
                        Od14A = Hex(Asc(Mid(Przyszlo_LAN, 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 28, 1)))
                        Od15A = Hex(Asc(Mid(Przyszlo_LAN, 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 30, 1)))
                        Od16A = Hex(Asc(Mid(Przyszlo_LAN, 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 32, 1)))
                        Od17A = Hex(Asc(Mid(Przyszlo_LAN, 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 34, 1)))
                        Od18A = Hex(Asc(Mid(Przyszlo_LAN, 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, 36, 1)))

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

                        ' The hex layout is checked with LICZENIE_CCITT_HEX, whereas the binary
                        ' layout uses LICZENIE_CCITT_ZALVANIX.
                        LICZENIE_CCITT_HEX()
                        Exit While
                    End If
                End If
            End If

        End While
        ' The shared client is closed after each exchange. A new one bound to local port 1007 is
        ' stored in Client for the next call.
        Client.Close()
        Client = New UdpClient(1007)

        ' Clears the progress bar, whether a reply arrived or the wait timed out.
        Tasma.Value = 0

    End Sub

End Class
