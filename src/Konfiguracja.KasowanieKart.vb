' Sends a fixed 25-byte UDP command to the device at AdresBR, port 1007, and waits for a 25-byte
' reply with a checksum, retrying until the reply checks out or the attempts run out. The request
' holds EB BB 55, the hex of Ktora, zero padding and a two-byte CRC that LICZENIE_CCITT_ZALVANIX
' computes from the hex text in LiczbaCCITTdoPoliczenia; the result is read back from CRC_H and
' CRC_L. Before each send a background Receivedata thread is started, and the form thread polls
' the shared Przyszlo_LAN text. An accepted reply lands in the shared Od1..Od25 fields as numbers
' and in Od1A..Od25A as hex text.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Makes up to five round trips. Proby counts down from 4 and is checked only after a failed
    ''' attempt, so failures at 4, 3, 2 and 1 retry and the fifth failure, at 0, gives up. Under On
    ''' Error Resume Next, a statement that raises an error is skipped and execution continues.
    ''' </summary>
    Private Sub X_Kasowanie_Kart()
        On Error Resume Next
        ' Set to "nie" here and changed to "tak" only when the last attempt also fails.
        Blad_Odczytu_Danych = "nie"
        Dim Dane As Byte()
        Dim Proby As Integer = 4
        Tasma.Maximum = 4
        Tasma.Value = 0
        Do
            ' Every reply field is cleared on each attempt, so values from an earlier attempt's
            ' reply cannot pass this attempt's CRC check.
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
            ' Cleared before the send so that the wait loop reacts only to text that arrives after
            ' this attempt's request.
            Przyszlo_LAN = ""
            Dim Watek As Thread
            Dim Odbiorca As IPEndPoint
            Dim B1 As String = "EB"
            Dim B10, B11, B12, B13, B14, B15, B16, B17, B18, B19 As String
            Dim B2 As String = "BB"
            Dim B20, B21, B22, B23, B24, B25 As String
            Dim B3 As String = "55"
            ' Ktora is the only byte that varies between calls; every other byte except the CRC is
            ' fixed.
            Dim B4 As String = Dec_Hex(Ktora)
            Dim B5 As String = "00"
            Dim B6 As String = "00"
            Dim B7 As String = "00"
            Dim B8 As String = "00"
            Dim B9 As String = "00"
            B10 = "00"
            B11 = "00"
            B12 = "00"
            B13 = "00"
            B14 = "00"
            B15 = "00"
            B16 = "00"
            B17 = "00"
            B18 = "00"
            B19 = "00"
            B20 = "00"
            B21 = "00"
            B22 = "00"
            B23 = "00"
            B24 = "00"
            B25 = "00"
            Dim Ramka As String
            ' The CRC input is all 25 bytes as 50 hex characters, with the last two bytes still
            ' "00". The reply is checked the same way later.
            LiczbaCCITTdoPoliczenia = B1 & B2 & B3 & B4 & B5 & B6 & B7 & B8 & B9 & B10 & B11 & B12 & B13 & B14 & B15 & B16 & B17 & B18 & B19 & B20 & B21 & B22 & B23 & B24 & B25
            LICZENIE_CCITT_ZALVANIX()
            ' The computed CRC overwrites the last two bytes, high byte first.
            B24 = Dec_Hex(CRC_H)
            B25 = Dec_Hex(CRC_L)
            Me.Refresh()
            ' Each hex pair becomes one character; for example, "BB" becomes Chr(187).
            Ramka = Chr(Hex_Dec(B1)) & Chr(Hex_Dec(B2)) & Chr(Hex_Dec(B3)) & Chr(Hex_Dec(B4)) & _
                Chr(Hex_Dec(B5)) & Chr(Hex_Dec(B6)) & Chr(Hex_Dec(B7)) & Chr(Hex_Dec(B8)) & _
                Chr(Hex_Dec(B9)) & Chr(Hex_Dec(B10)) & Chr(Hex_Dec(B11)) & Chr(Hex_Dec(B12)) & _
                Chr(Hex_Dec(B13)) & Chr(Hex_Dec(B14)) & Chr(Hex_Dec(B15)) & Chr(Hex_Dec(B16)) & _
                Chr(Hex_Dec(B17)) & Chr(Hex_Dec(B18)) & Chr(Hex_Dec(B19)) & Chr(Hex_Dec(B20)) & _
                Chr(Hex_Dec(B21)) & Chr(Hex_Dec(B22)) & Chr(Hex_Dec(B23)) & Chr(Hex_Dec(B24)) & _
                Chr(Hex_Dec(B25))
            Odbiorca = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
            ' The receiver thread is started before the send, so it is already running when the
            ' device answers.
            Watek = New Thread(AddressOf Receivedata)
            Watek.IsBackground = True
            Watek.Start()
            ' Chr and Encoding.Default both go through the system ANSI code page, so each
            ' character turns back into the byte value it was built from.
            Dane = Encoding.Default.GetBytes(Ramka)
            Zmienne_publiczne.Client.Send(Dane, Dane.Length, Odbiorca)
            ' The second condition of the wait also ends the wait if Timer wraps to zero at
            ' midnight, because Timer then drops below CzasStart - 1.
            CzasStart = DateAndTime.Timer
            ' Storing Timer in the Integer CzasStart rounds seconds-since-midnight, so the wait lasts roughly 1.5 to 2.5
            ' seconds; DoEvents keeps the form painting meanwhile.
            While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                Application.DoEvents()
                ' A reply needs at least 25 characters. Shorter text keeps the loop waiting until
                ' the timeout.
                If Len(Przyszlo_LAN) > 24 Then
                    ' Asc reads only the first character of the two taken by Mid, so this tests
                    ' only that the first byte is EB.
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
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
                        ' The checksum is recomputed over reply bytes 1 to 23 plus "0000",
                        ' mirroring how the request's CRC was built. The reply's own CRC stays in
                        ' Od24A and Od25A for the comparison below.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        Exit While
                    End If
                End If
            End While
            Zmienne_publiczne.Client.Close()
            Zmienne_publiczne.Client = New UdpClient(1007)
            ' The check compares hex text. If no valid reply arrived, Od24A and Od25A are still
            ' the values cleared at the top of the attempt.
            If (Od24A & Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
                Exit Do
            End If
            If Proby = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            End If
            Proby = Proby - 1
            ' The progress bar shows the number of failed attempts: after the first failure Proby
            ' is 3, so Tasma shows 4 - 3 = 1.
            Tasma.Value = Tasma.Maximum - Proby
            Sleep(500)
        Loop
        ' The progress bar is reset on both the success path and the give-up path.
        Tasma.Value = 0
    End Sub

End Class
