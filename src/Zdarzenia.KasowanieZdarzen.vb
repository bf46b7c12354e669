' Sends a 25-byte request to a network device over UDP port 1007. It waits for a 25-byte reply and
' accepts it only when the reply's last two bytes match a CRC computed over its first 23, retrying
' while a progress bar advances. It also fills the Parametr grid from the gate table and holds a
' bitwise CRC-CCITT routine. The send loop and Receivedata share Przyszlo_LAN: a background thread
' blocks on Client and writes the raw reply there, while the UI thread polls it with DoEvents.
' Checksums pass through shared fields: the hex string goes into LiczbaCCITTdoPoliczenia before a
' CRC routine runs, and the result is read back from CRC_H and CRC_L.
Imports System.Threading
Imports System
Imports System.Data
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading.Thread
Imports ADODB
Imports System.Windows.Forms

Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaves Blad_Odczytu_Danych at "nie" after a reply whose CRC matches and sets it to "tak"
    ''' after five failed attempts. The last reply's bytes stay in Od1 to Od25 as numbers and in
    ''' Od1A to Od25A as hex text for the caller.
    ''' </summary>
    Private Sub Kasowanie_Zdarzen_LAN_X()
        ' A runtime error skips only the failing statement, so a failed parse, send or decode lets
        ' the attempt run on to the CRC comparison instead of leaving the method.
        On Error Resume Next
        Dim Dane As Byte()
        Dim Licz_Proby_Odczytu As Integer
        Blad_Odczytu_Danych = "nie"
        ' Counts down from 4 and gives up only when it is already 0 after an attempt, so up to
        ' five frames are sent; the string converts implicitly to 4.
        Licz_Proby_Odczytu = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
        While True
            ' Clearing every reply field at the start of each attempt keeps a reply from an
            ' earlier attempt from passing the CRC check below.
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
            ' Cleared so the polling loop waits for a datagram received during this attempt.
            Przyszlo_LAN = ""
            Dim newThread As Thread
            Dim ipep As IPEndPoint
            Dim N1_0 As String = "EB" 'nadawca
            Dim N1_1 As String = "BB" 'cel
            Dim N1_2 As String = "54" 'temat
            ' Only the fourth byte varies between calls, taken from Ktora; all payload bytes are
            ' zero.
            Dim N1_3 As String = Dec_Hex(Ktora)
            Dim N1_4 As String = "00"
            Dim N1_5 As String = "00"
            Dim N1_6 As String = "00"
            Dim N1_7 As String = "00"
            Dim N1_8 As String = "00"
            Dim Dane1 As String = "00"
            Dim Dane2 As String = "00"
            Dim Dane3 As String = "00"
            Dim Dane4 As String = "00"
            Dim Dane5 As String = "00"
            Dim Dane6 As String = "00"
            Dim Dane7 As String = "00"
            Dim Dane8 As String = "00"
            Dim Dane9 As String = "00"
            Dim Dane10 As String = "00"
            Dim Dane11 As String = "00"
            Dim Dane12 As String = "00"
            Dim Dane13 As String = "00"
            Dim Dane14 As String = "00"
            Dim Licz_CRC_H As String = "00"
            Dim Licz_CRC_L As String = "00"

            ' The two CRC positions are 00 00 while the checksum is computed, matching the
            ' trailing "0000" the reply check appends, and only afterwards are they replaced by
            ' the result.
            LiczbaCCITTdoPoliczenia = N1_0 & N1_1 & N1_2 & N1_3 & N1_4 & N1_5 & N1_6 & N1_7 & N1_8 & Dane1 & Dane2 & Dane3 & Dane4 & Dane5 & Dane6 & Dane7 & Dane8 & Dane9 & Dane10 & Dane11 & Dane12 & Dane13 & Dane14 & Licz_CRC_H & Licz_CRC_L
            LICZENIE_CCITT_ZALVANIX()
            Licz_CRC_H = Dec_Hex(CRC_H)
            Licz_CRC_L = Dec_Hex(CRC_L)
            Refresh()
            ' Each hex pair becomes one character, and Encoding.Default below turns the string
            ' into the bytes sent.
            Dim Ramka As String = Chr(Hex_Dec(N1_0)) & Chr(Hex_Dec(N1_1)) & Chr(Hex_Dec(N1_2)) & Chr(Hex_Dec(N1_3)) & Chr(Hex_Dec(N1_4)) & Chr(Hex_Dec(N1_5)) & Chr(Hex_Dec(N1_6)) & Chr(Hex_Dec(N1_7)) & Chr(Hex_Dec(N1_8)) & Chr(Hex_Dec(Dane1)) & Chr(Hex_Dec(Dane2)) & Chr(Hex_Dec(Dane3)) & Chr(Hex_Dec(Dane4)) & Chr(Hex_Dec(Dane5)) & Chr(Hex_Dec(Dane6)) & Chr(Hex_Dec(Dane7)) & Chr(Hex_Dec(Dane8)) & Chr(Hex_Dec(Dane9)) & Chr(Hex_Dec(Dane10)) & Chr(Hex_Dec(Dane11)) & Chr(Hex_Dec(Dane12)) & Chr(Hex_Dec(Dane13)) & Chr(Hex_Dec(Dane14)) & Chr(Hex_Dec(Licz_CRC_H)) & Chr(Hex_Dec(Licz_CRC_L))
            ipep = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
            ' The receiver starts before the send so an early reply is not missed; as a background
            ' thread it does not keep the process alive while blocked.
            newThread = New Thread(New ThreadStart(AddressOf Receivedata))
            newThread.IsBackground = True
            newThread.Start()
            Dane = System.Text.Encoding.Default.GetBytes(Ramka)
            Client.Send(Dane, Dane.Length, ipep)
            CzasStart = DateAndTime.Timer
            ' Polls for about two seconds. DateAndTime.Timer counts seconds since midnight, so the
            ' second test ends the wait if the clock wraps and Timer falls below the start.
            While CzasStart + 2 > DateAndTime.Timer And DateAndTime.Timer > CzasStart - 1
                Application.DoEvents()
                ' A reply needs at least 25 characters; longer ones are read only for their first
                ' 25.
                If Len(Przyszlo_LAN) > 24 Then
                    ' Asc of a two-character string returns the code of its first character, so
                    ' only replies whose first byte is EB, like the request's, are accepted.
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                        ' Each byte is kept twice: as a hex string for the CRC input and as a
                        ' number in Od1 to Od25.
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
                        ' Bytes 1 to 23 plus 0000 in place of the CRC bytes, so CRC_H and CRC_L
                        ' then hold what bytes 24 and 25 must equal.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()
                        Exit While
                    End If
                End If
            End While
            ' Closing the socket ends a receive still blocked in the background thread, whose
            ' exception Receivedata swallows. The new client rebinds port 1007 for the next
            ' attempt.
            Client.Close()
            Client = New UdpClient(1007)
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then Exit While
            If Licz_Proby_Odczytu = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit While
            End If
            Licz_Proby_Odczytu = Licz_Proby_Odczytu - 1
            ' Trace: after the first failure the counter is 3 and the bar shows 1 of 4. After the
            ' fourth it shows 4, and a fifth failure sets the error flag.
            Tasma.Value = Tasma.Maximum - Licz_Proby_Odczytu
            ' Sleep blocks the UI thread for half a second before resending.
            Sleep(500)
        End While
        Tasma.Value = 0

    End Sub
    ''' <summary>
    ''' Rebuilds the Parametr grid from the gate table in Lp order. Every row gets Num and Nazwa,
    ''' and Status is copied into a third column only when it equals B.
    ''' </summary>
    Private Sub Wpisz_nazwy_bramek()
        'nazwy z bazy
        On Error Resume Next
        Dim adoc As Connection
        Dim adoRs As Recordset
        Dim adoSQL As String
        Parametr.Rows.Clear()
        adoSQL = "SELECT * FROM gate ORDER By Lp"
        adoc = New Connection
        adoc.Open(string_bazy)
        adoRs = New Recordset
        adoRs.ActiveConnection = adoc
        adoRs.Open(adoSQL, adoc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' Checking State first skips the loop if the recordset did not open, which under On Error
        ' Resume Next leaves it closed instead of throwing.
        While adoRs.State = ObjectStateEnum.adStateOpen AndAlso adoRs.EOF = False
            ' Prefixing A turns the field into a string before comparing, so the test holds only
            ' for a Status of B.
            If "A" & adoRs.Fields("Status").Value = "AB" Then
                Parametr.Rows.Add(adoRs.Fields("Num").Value, adoRs.Fields("Nazwa").Value, adoRs.Fields("Status").Value)
            Else
                Parametr.Rows.Add(adoRs.Fields("Num").Value, adoRs.Fields("Nazwa").Value)
            End If
            adoRs.MoveNext()
        End While
        adoRs.Close()
        adoc.Close()
    End Sub

    ''' <summary>
    ''' Runs on the thread started by the send loop. It blocks for one datagram from any sender,
    ''' decodes it with the default encoding into Przyszlo_LAN for the polling loop, and swallows
    ''' the exception raised when the loop closes Client mid-wait.
    ''' </summary>
    Private Sub Receivedata()
        Try
            Dim returnData As Byte() = Client.Receive(Nothing)
            Przyszlo_LAN = System.Text.Encoding.Default.GetString(returnData, 0, returnData.Length)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Computes a CRC over S1 to S16 followed by two zero bytes, shifting data bits in MSB first.
    ''' The 16-bit register is split into CRC_H and CRC_L, both starting at 255, and the result is
    ''' left there.
    ''' </summary>
    Private Sub LICZENIE_CCITT()
        On Error Resume Next
        Dim Licznik As Short
        Dim Licz_JedenBajt As Short
        Dim Licz_Dlugosc As Integer
        Dim LiczbaCCITT As String
        Dim calosc_2 As String
        Dim S1_2 As String
        Dim S2_2 As String
        Dim S3_2 As String
        Dim S4_2 As String
        Dim S5_2 As String
        Dim S6_2 As String
        Dim S7_2 As String
        Dim S8_2 As String
        Dim S9_2 As String
        Dim S10_2 As String
        Dim S11_2 As String
        Dim S12_2 As String
        Dim S13_2 As String
        Dim S14_2 As String
        Dim S15_2 As String
        Dim S16_2 As String
        ' Each value becomes exactly two hex digits, so the loop below can step through the string
        ' two characters at a time.
        S1_2 = Hex(S1)
        If Len(S1_2) < 2 Then S1_2 = "0" & S1_2
        S2_2 = Hex(S2)
        If Len(S2_2) < 2 Then S2_2 = "0" & S2_2
        S3_2 = Hex(S3)
        If Len(S3_2) < 2 Then S3_2 = "0" & S3_2
        S4_2 = Hex(S4)
        If Len(S4_2) < 2 Then S4_2 = "0" & S4_2
        S5_2 = Hex(S5)
        If Len(S5_2) < 2 Then S5_2 = "0" & S5_2
        S6_2 = Hex(S6)
        If Len(S6_2) < 2 Then S6_2 = "0" & S6_2
        S7_2 = Hex(S7)
        If Len(S7_2) < 2 Then S7_2 = "0" & S7_2
        S8_2 = Hex(S8)
        If Len(S8_2) < 2 Then S8_2 = "0" & S8_2
        S9_2 = Hex(S9)
        If Len(S9_2) < 2 Then S9_2 = "0" & S9_2
        S10_2 = Hex(S10)
        If Len(S10_2) < 2 Then S10_2 = "0" & S10_2
        S11_2 = Hex(S11)
        If Len(S11_2) < 2 Then S11_2 = "0" & S11_2
        S12_2 = Hex(S12)
        If Len(S12_2) < 2 Then S12_2 = "0" & S12_2
        S13_2 = Hex(S13)
        If Len(S13_2) < 2 Then S13_2 = "0" & S13_2
        S14_2 = Hex(S14)
        If Len(S14_2) < 2 Then S14_2 = "0" & S14_2
        S15_2 = Hex(S15)
        If Len(S15_2) < 2 Then S15_2 = "0" & S15_2
        S16_2 = Hex(S16)
        If Len(S16_2) < 2 Then S16_2 = "0" & S16_2
        LiczbaCCITT = S1_2 & S2_2 & S3_2 & S4_2 & S5_2 & S6_2 & S7_2 & S8_2 & S9_2 & S10_2 & S11_2 & S12_2 & S13_2 & S14_2 & S15_2 & S16_2
        CRC_H = 255
        CRC_L = 255
        ' The two appended zero bytes push the last data bits through the register, so what
        ' remains is the checksum itself.
        LiczbaCCITT = LiczbaCCITT & "0000"
        Licz_Dlugosc = Len(LiczbaCCITT)
        ' Licznik walks the hex string two digits at a time; with 36 digits it reads positions 1,
        ' 3 and on to 35, 18 bytes in all.
        Licznik = 1
300:
        calosc_2 = Mid(LiczbaCCITT, Licznik, 2)
        calosc_2 = Hex_Dec(calosc_2)
        Licz_JedenBajt = 8
        While Licz_JedenBajt > 0
            ' With the top bit set, XOR with 8810 before the shift plus an inverted incoming bit
            ' equals a shift followed by XOR with the CCITT polynomial 1021. Example: FFFF with
            ' data bit 1 becomes 77EF, then shifts to EFDE, which equals FFFF shifted with 1
            ' (FFFF) XOR 1021.
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136
                CRC_L = CRC_L Xor 16
                If CRC_L > 127 Then
                    ' Doubling CRC_H and adding 1 carries CRC_L's top bit across, so the two bytes
                    ' shift as one 16-bit value.
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                ' In this branch the incoming bit is inverted: a 1 shifts in 0, supplying the low
                ' 1 of the polynomial.
                If calosc_2 > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If
            Else
                ' XOR with 0 leaves the register unchanged; a clear top bit means a plain shift
                ' with the data bit.
                CRC_H = CRC_H Xor 0
                CRC_L = CRC_L Xor 0
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                If calosc_2 > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If
            End If
            ' Moves the next data bit into the top position, where the > 127 tests read it.
            calosc_2 = calosc_2 * 2
            calosc_2 = calosc_2 Mod 256
            Licz_JedenBajt = Licz_JedenBajt - 1
        End While
        Licznik = Licznik + 2
        ' Jumps back to label 300 while hex digits remain.
        If Licznik < Licz_Dlugosc Then GoTo 300
    End Sub

End Class
