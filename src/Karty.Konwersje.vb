' Converts between hex text, bit strings, decimal values and digit-only text, receives one network
' datagram into a text field, and computes a 16-bit CRC over a hex string held in class state. The
' conversion functions stand alone, while the CRC routine relies on Hex_Dec to turn each
' two-character pair into a byte value. The CRC routine reads LiczbaCCITTdoPoliczenia and leaves
' its result split across CRC_H and CRC_L, so the input must be set before the call and both
' fields read after it. Errors are swallowed throughout, so bad input yields a partial or default
' result rather than an exception.
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a bit string from the first two characters of Bajt, four bits per hex digit, high
    ''' digit first; e.g. "3C" gives "0011" then "1100", so "00111100". Only uppercase A–F match the
    ''' letter cases.
    ''' </summary>
    Public Function Przeksztalcenie_Hex_na_Bity(ByVal Bajt As Object) As Object
        On Error Resume Next
        Przeksztalcenie_Hex_na_Bity = "00000000"

        ' Pads so that "" becomes "00" and "7" becomes "07", which yields "00000111".
        If Len(Bajt) = 0 Then
            Bajt = "00"
        ElseIf Len(Bajt) = 1 Then
            Bajt = "0" & Bajt
        End If

        ' A match on the first digit replaces the default outright, so the result restarts at four
        ' characters before the second digit's bits are appended.
        If Mid(Bajt, 1, 1) = "0" Then
            Przeksztalcenie_Hex_na_Bity = "0000"
        ElseIf Mid(Bajt, 1, 1) = "1" Then
            Przeksztalcenie_Hex_na_Bity = "0001"
        ElseIf Mid(Bajt, 1, 1) = "2" Then
            Przeksztalcenie_Hex_na_Bity = "0010"
        ElseIf Mid(Bajt, 1, 1) = "3" Then
            Przeksztalcenie_Hex_na_Bity = "0011"
        ElseIf Mid(Bajt, 1, 1) = "4" Then
            Przeksztalcenie_Hex_na_Bity = "0100"
        ElseIf Mid(Bajt, 1, 1) = "5" Then
            Przeksztalcenie_Hex_na_Bity = "0101"
        ElseIf Mid(Bajt, 1, 1) = "6" Then
            Przeksztalcenie_Hex_na_Bity = "0110"
        ElseIf Mid(Bajt, 1, 1) = "7" Then
            Przeksztalcenie_Hex_na_Bity = "0111"
        ElseIf Mid(Bajt, 1, 1) = "8" Then
            Przeksztalcenie_Hex_na_Bity = "1000"
        ElseIf Mid(Bajt, 1, 1) = "9" Then
            Przeksztalcenie_Hex_na_Bity = "1001"
        ElseIf Mid(Bajt, 1, 1) = "A" Then
            Przeksztalcenie_Hex_na_Bity = "1010"
        ElseIf Mid(Bajt, 1, 1) = "B" Then
            Przeksztalcenie_Hex_na_Bity = "1011"
        ElseIf Mid(Bajt, 1, 1) = "C" Then
            Przeksztalcenie_Hex_na_Bity = "1100"
        ElseIf Mid(Bajt, 1, 1) = "D" Then
            Przeksztalcenie_Hex_na_Bity = "1101"
        ElseIf Mid(Bajt, 1, 1) = "E" Then
            Przeksztalcenie_Hex_na_Bity = "1110"
        ElseIf Mid(Bajt, 1, 1) = "F" Then
            Przeksztalcenie_Hex_na_Bity = "1111"
        End If

        If Mid(Bajt, 2, 1) = "0" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0000"
        ElseIf Mid(Bajt, 2, 1) = "1" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0001"
        ElseIf Mid(Bajt, 2, 1) = "2" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0010"
        ElseIf Mid(Bajt, 2, 1) = "3" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0011"
        ElseIf Mid(Bajt, 2, 1) = "4" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0100"
        ElseIf Mid(Bajt, 2, 1) = "5" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0101"
        ElseIf Mid(Bajt, 2, 1) = "6" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0110"
        ElseIf Mid(Bajt, 2, 1) = "7" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "0111"
        ElseIf Mid(Bajt, 2, 1) = "8" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1000"
        ElseIf Mid(Bajt, 2, 1) = "9" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1001"
        ElseIf Mid(Bajt, 2, 1) = "A" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1010"
        ElseIf Mid(Bajt, 2, 1) = "B" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1011"
        ElseIf Mid(Bajt, 2, 1) = "C" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1100"
        ElseIf Mid(Bajt, 2, 1) = "D" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1101"
        ElseIf Mid(Bajt, 2, 1) = "E" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1110"
        ElseIf Mid(Bajt, 2, 1) = "F" Then
            Przeksztalcenie_Hex_na_Bity = Przeksztalcenie_Hex_na_Bity + "1111"
        End If

    End Function
    ''' <summary>
    ''' Hex() gives uppercase digits with no prefix; the pad turns 10 into "0A", while values of 256
    ''' or more keep three or more digits.
    ''' </summary>
    Public Function Dec_Hex(ByVal Znak As Object) As Object
        On Error Resume Next
        Dec_Hex = Hex(Znak)
        If Len(Dec_Hex) < 2 Then
            Dec_Hex = "0" & Dec_Hex
        End If
    End Function
    ''' <summary>
    ''' Only the first two characters are read. Letters A–F become 10–15 and digits stay as text, so
    ''' "1F" gives 1*16+15 = 31 and "" gives 0.
    ''' </summary>
    Public Function Hex_Dec(ByVal Znak As Object) As Object
        On Error Resume Next
        ' All three variables are String, so assigning 10 stores the text "10".
        Dim D_STR, D_A, D_B As String
        Dim Dec_Wart As Short
        Dec_Wart = 0
        If Len(Znak) > 1 Then
            D_STR = Mid(Znak, 1, 1)
            If D_STR = "A" Then
                D_STR = 10
            ElseIf D_STR = "B" Then
                D_STR = 11
            ElseIf D_STR = "C" Then
                D_STR = 12
            ElseIf D_STR = "D" Then
                D_STR = 13
            ElseIf D_STR = "E" Then
                D_STR = 14
            ElseIf D_STR = "F" Then
                D_STR = 15
            End If

            D_A = D_STR
            D_STR = Mid(Znak, 2, 1)
            If D_STR = "A" Then
                D_STR = 10
            ElseIf D_STR = "B" Then
                D_STR = 11
            ElseIf D_STR = "C" Then
                D_STR = 12
            ElseIf D_STR = "D" Then
                D_STR = 13
            ElseIf D_STR = "E" Then
                D_STR = 14
            ElseIf D_STR = "F" Then
                D_STR = 15
            End If

            D_B = D_STR

            ' Multiplying and adding the digit strings forces numeric conversion; the largest
            ' result, 15*16+15 = 255, fits in a Short.
            Dec_Wart = D_A * 16 + D_B

        ElseIf Len(Znak) = 1 Then
            ' A single character is the value of that one digit, e.g. "C" gives 12.
            D_STR = Znak


            If D_STR = "A" Then
                D_STR = 10
            ElseIf D_STR = "B" Then
                D_STR = 11
            ElseIf D_STR = "C" Then
                D_STR = 12
            ElseIf D_STR = "D" Then
                D_STR = 13
            ElseIf D_STR = "E" Then
                D_STR = 14
            ElseIf D_STR = "F" Then
                D_STR = 15
            End If

            Dec_Wart = D_STR
        ElseIf Len(Znak) = 0 Then
            Dec_Wart = 0

        End If

        Hex_Dec = Dec_Wart
    End Function
    ''' <summary>
    ''' Keeps only ASCII digits in their order, so "12-3a4" gives "1234" and input without digits
    ''' gives "".
    ''' </summary>
    Public Function Przeksztalcanie_w_liczbe(ByVal Znak As Object) As Object
        On Error Resume Next
        Dim STR_Popraw As String = ""
        Dim JedenZnak As String
        Dim ilosc As Integer = 0
        JedenZnak = ""
        ilosc = Len(Znak)
        For D_ILOSC As Integer = 1 To ilosc
            JedenZnak = Mid(Znak, D_ILOSC, 1)
            If JedenZnak = "0" Or JedenZnak = "1" Or JedenZnak = "2" Or JedenZnak = "3" Or JedenZnak = "4" Or JedenZnak = "5" Or JedenZnak = "6" Or JedenZnak = "7" Or JedenZnak = "8" Or JedenZnak = "9" Then
                STR_Popraw = STR_Popraw & JedenZnak
            End If
        Next
        Przeksztalcanie_w_liczbe = STR_Popraw
    End Function
    ''' <summary>
    ''' Blocks until one datagram arrives; the receive call fills RemoteIpEndPoint with the sender.
    ''' The bytes are decoded with the system default code page into Przyszlo_LAN, and any exception
    ''' leaves Przyszlo_LAN unchanged.
    ''' </summary>
    Private Sub Receivedata()
        Try
            Dim RemoteIpEndPoint As System.Net.IPEndPoint = Nothing
            Dim buffer As Byte() = Client.Receive(RemoteIpEndPoint)
            Przyszlo_LAN = System.Text.Encoding.Default.GetString(buffer, 0, buffer.Length)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs a bitwise 16-bit CRC whose register is CRC_H:CRC_L, starting at 0xFFFF, feeding each
    ''' byte of the hex string most significant bit first.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        On Error Resume Next

        CRC_H = 255
        CRC_L = 255
        Dim d_ilosc_item As Integer


        d_ilosc_item = Len(LiczbaCCITTdoPoliczenia)

        Dim D_LicznikGlowny As Short
        Dim JedenZnak As String
        Dim LicznikJedenZnak As Short
        D_LicznikGlowny = 1
        ' The test follows the body, so one pass always runs; pairs start at 1, 3, ... while the
        ' start is below the length, e.g. length 4 reads pairs at 1 and 3 and stops at 5.
        Do
            JedenZnak = Mid(LiczbaCCITTdoPoliczenia, D_LicznikGlowny, 2)
            ' JedenZnak is a String, so the byte is held as decimal text and the comparisons and
            ' arithmetic below convert it back to a number.
            JedenZnak = Hex_Dec(JedenZnak)
            For LicznikJedenZnak = 8 To 1 Step -1


                ' With the top bit set, XOR with 136 and 16 (0x8810) before the shift plus the
                ' inverted incoming bit equals XOR with 0x1021 after it; e.g. 0x8000 with data bit
                ' 0 becomes 0x0810, shifts to 0x1020, then gains 1 to give 0x1021.
                If CRC_H > 127 Then

                    CRC_H = CRC_H Xor 136
                    CRC_L = CRC_L Xor 16

                    ' Shifts the register left as one 16-bit value: CRC_L's top bit carries into
                    ' CRC_H's low bit, and Mod 256 (applied after the multiply) drops CRC_H's old
                    ' top bit.
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If

                    ' In this branch the data bit enters CRC_L's low bit inverted, which supplies
                    ' the low 1 of 0x1021.
                    If JedenZnak > 127 Then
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

                    ' Without the top bit set, the data bit enters CRC_L's low bit unchanged.
                    If JedenZnak > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                    End If

                End If

                ' Moves the next data bit into bit 7 for the following iteration; Mod 256 discards
                ' the bit just used.
                JedenZnak = JedenZnak * 2 Mod 256

            Next

            D_LicznikGlowny = D_LicznikGlowny + 2
        Loop Until D_LicznikGlowny >= d_ilosc_item
        Exit Sub

    End Sub
End Class
