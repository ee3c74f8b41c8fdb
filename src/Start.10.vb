' Converts between byte values, two-character hex strings and eight-character bit strings,
' receives one network datagram into a text field, and computes a 16-bit CRC over sixteen bytes
' held either as numbers or as hex text. Both CRC routines pass each byte as a two-character hex
' pair through Hex_Dec and leave the result split across the shared fields CRC_H (high byte) and
' CRC_L (low byte). Each CRC routine resets those fields at its start, so every call stands alone
' and the last one to run sets the value callers read.
Imports System.Net

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds an eight-character bit string from a two-digit hex string, high nibble first. For
    ''' example, "3C" gives "0011" then "1100", so "00111100". Only digits and uppercase A to F are
    ''' matched.
    ''' </summary>
    Function Przeksztalcenie_Hex_na_Bity(ByVal Bajt)
        'ByVal Bajt jest zmienną zawierającą tekst liczby Hex
        'Funkcja przekształca Hex na Bity ("00000000")
        On Error Resume Next
        Dim Bity As String
        Bity = "00000000"

        ' Pads to two digits so a lone digit is read as the low nibble: "7" becomes "07" and
        ' yields "00000111". Empty input yields "00000000".
        If Len(Bajt) = 0 Then
            Bajt = "00"
        Else
            If Len(Bajt) = 1 Then
                Bajt = "0" & Bajt
            End If
        End If
        '--------------------------------------------------------
        If Mid(Bajt, 1, 1) = "0" Then Bity = "0000"
        ' A first-nibble match replaces the eight-character default with four characters, and the
        ' second nibble below appends its four.
        If Mid(Bajt, 1, 1) = "1" Then Bity = "0001"
        If Mid(Bajt, 1, 1) = "2" Then Bity = "0010"
        If Mid(Bajt, 1, 1) = "3" Then Bity = "0011"
        If Mid(Bajt, 1, 1) = "4" Then Bity = "0100"
        If Mid(Bajt, 1, 1) = "5" Then Bity = "0101"
        If Mid(Bajt, 1, 1) = "6" Then Bity = "0110"
        If Mid(Bajt, 1, 1) = "7" Then Bity = "0111"

        If Mid(Bajt, 1, 1) = "8" Then Bity = "1000"
        If Mid(Bajt, 1, 1) = "9" Then Bity = "1001"
        If Mid(Bajt, 1, 1) = "A" Then Bity = "1010"
        If Mid(Bajt, 1, 1) = "B" Then Bity = "1011"
        If Mid(Bajt, 1, 1) = "C" Then Bity = "1100"
        If Mid(Bajt, 1, 1) = "D" Then Bity = "1101"
        If Mid(Bajt, 1, 1) = "E" Then Bity = "1110"
        If Mid(Bajt, 1, 1) = "F" Then Bity = "1111"
        '--------------------------------------------------------
        If Mid(Bajt, 2, 1) = "0" Then Bity += "0000"
        If Mid(Bajt, 2, 1) = "1" Then Bity += "0001"
        If Mid(Bajt, 2, 1) = "2" Then Bity += "0010"
        If Mid(Bajt, 2, 1) = "3" Then Bity += "0011"
        If Mid(Bajt, 2, 1) = "4" Then Bity += "0100"
        If Mid(Bajt, 2, 1) = "5" Then Bity += "0101"
        If Mid(Bajt, 2, 1) = "6" Then Bity += "0110"
        If Mid(Bajt, 2, 1) = "7" Then Bity += "0111"

        If Mid(Bajt, 2, 1) = "8" Then Bity += "1000"
        If Mid(Bajt, 2, 1) = "9" Then Bity += "1001"
        If Mid(Bajt, 2, 1) = "A" Then Bity += "1010"
        If Mid(Bajt, 2, 1) = "B" Then Bity += "1011"
        If Mid(Bajt, 2, 1) = "C" Then Bity += "1100"
        If Mid(Bajt, 2, 1) = "D" Then Bity += "1101"
        If Mid(Bajt, 2, 1) = "E" Then Bity += "1110"
        If Mid(Bajt, 2, 1) = "F" Then Bity += "1111"
        '--------------------------------------------------------

        Return Bity
    End Function

    ''' <summary>
    ''' Sums place values, with position 1 weighing 128 down to position 8 weighing 1, and any
    ''' character other than "1" counting as zero. For example, "00111100" gives 32+16+8+4 = 60,
    ''' returned as "3C".
    ''' </summary>
    Function Przeksztalcenie_Bity_na_Hex(ByVal Bity)
        Dim w As String

        Dim z As Integer
        w = "00"
        z = "0"

        If Mid(Bity, 8, 1) = "1" Then z = z + 1
        If Mid(Bity, 7, 1) = "1" Then z = z + 2
        If Mid(Bity, 6, 1) = "1" Then z = z + 4
        If Mid(Bity, 5, 1) = "1" Then z = z + 8

        If Mid(Bity, 4, 1) = "1" Then z = z + 16
        If Mid(Bity, 3, 1) = "1" Then z = z + 32
        If Mid(Bity, 2, 1) = "1" Then z = z + 64
        If Mid(Bity, 1, 1) = "1" Then z = z + 128

        w = Hex(z)
        ' Hex drops leading zeros, so values under 16 get one added to keep two characters, as 5
        ' becoming "05".
        If Len(w) < 2 Then w = "0" & w

        Return w

    End Function

    ''' <summary>
    ''' Blocks on Client.Receive until a datagram arrives, then stores its bytes, decoded with the
    ''' system default encoding, in Przyszlo_LAN. The sender's endpoint is filled in by reference
    ''' but not kept. Any exception is swallowed, leaving Przyszlo_LAN unchanged.
    ''' </summary>
    Private Sub Receivedata()
        Try
            Dim RemoteIpEndPoint As IPEndPoint = Nothing
            Dim Receivebyte As [Byte]() = Client.Receive(RemoteIpEndPoint)
            Przyszlo_LAN = (System.Text.Encoding.Default.GetString(Receivebyte, 0, Receivebyte.Length))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Formats a number as at least two uppercase hex digits: 10 gives "0A" and 219 gives "DB".
    ''' Values above 255 give more than two digits.
    ''' </summary>
    Function Dec_Hex(ByVal Znak)
        On Error Resume Next
        'konwersja liczby Decymalnej na Hex - wejście wartość liczby dec
        ' wyjściem jest wartość liczba Hex ......... ogólnie bajt + kolejność starszy /młodszy
        Dim Dex As String

        Dex = Hex(Znak)
        If Len(Dex) < 2 Then
            Dex = "0" & Dex
        End If

        Return Dex

    End Function


    ''' <summary>
    ''' Reads at most the first two characters as high and low hex digits and returns (high*16)+low
    ''' as a Short. Digits 0 to 9 are converted implicitly from text, and only uppercase A to F are
    ''' mapped. Example: "DB" gives 13*16+11 = 219, "7" gives 7, and empty input gives 0.
    ''' </summary>
    Function Hex_Dec(ByVal Znak) As Object
        On Error Resume Next
        'konwersja liczby Hex na liczbę Dec - wejście wartość bajtu np. "DB"
        'wyjściem jest wartość liczba decymalna
        Dim Hex, Dex As String

        Dim Przesiniecie As Short

        Przesiniecie = 0
        If Len(Znak) > 1 Then
            Hex = Mid(Znak, 1, 1)
            If Hex = "A" Then Hex = 10
            If Hex = "B" Then Hex = 11
            If Hex = "C" Then Hex = 12
            If Hex = "D" Then Hex = 13
            If Hex = "E" Then Hex = 14
            If Hex = "F" Then Hex = 15

            Dex = Mid(Znak, 2, 1)
            If Dex = "A" Then Dex = 10
            If Dex = "B" Then Dex = 11
            If Dex = "C" Then Dex = 12
            If Dex = "D" Then Dex = 13
            If Dex = "E" Then Dex = 14
            If Dex = "F" Then Dex = 15


            Przesiniecie = (Hex * 16) + Dex


        Else
            If Len(Znak) = 1 Then
                Dex = Znak
                If Dex = "A" Then Dex = 10
                If Dex = "B" Then Dex = 11
                If Dex = "C" Then Dex = 12
                If Dex = "D" Then Dex = 13
                If Dex = "E" Then Dex = 14
                If Dex = "F" Then Dex = 15
                Przesiniecie = Dex
            Else
                If Len(Znak) = 0 Then
                    Przesiniecie = 0
                End If
            End If

        End If
        Return Przesiniecie

    End Function

    ''' <summary>
    ''' Keeps only the characters 0 to 9, in their order, and returns them as a string rather than a
    ''' number: "12a-3" gives "123", and input without digits gives an empty string.
    ''' </summary>
    Function Przekszatalcanie_w_liczbe(ByVal Znak)
        On Error Resume Next
        Dim Znak_przetwarzany As String
        Dim liczba As String = ""
        Dim długosc As Integer = 0
        Dim licznik As Integer
        Znak_przetwarzany = ""
        długosc = Len(Znak)

        For licznik = 1 To długosc
            Znak_przetwarzany = Mid(Znak, licznik, 1)
            If Znak_przetwarzany = "0" Or Znak_przetwarzany = "1" Or Znak_przetwarzany = "2" Or _
                Znak_przetwarzany = "3" Or Znak_przetwarzany = "4" Or Znak_przetwarzany = "5" Or _
                Znak_przetwarzany = "6" Or Znak_przetwarzany = "7" Or Znak_przetwarzany = "8" Or _
                Znak_przetwarzany = "9" Then
                liczba = liczba + Znak_przetwarzany
            End If
        Next licznik

        Return (liczba)
    End Function

    ''' <summary>
    ''' Computes a 16-bit CRC over fields S1 to S16 and leaves it in CRC_H and CRC_L. Each field
    ''' must be 0 to 255 so Hex gives at most two digits. Padding then makes every value exactly two
    ''' characters, keeping the byte pairs aligned for the loop.
    ''' </summary>
    Private Sub LICZENIE_CCITT()
        On Error Resume Next
        'Obliczanie CRC CCITT
        Dim NNN, gg As Short
        Dim Dlu As Integer
        Dim X As String
        Dim Znaki, Bajt_1_Hex, Bajt_2_Hex, Bajt_3_Hex As String
        Dim Bajt_4_Hex, Bajt_5_Hex, Bajt_6_Hex As String
        Dim Bajt_7_Hex, Bajt_8_Hex As String
        Dim Bajt_9_Hex, Bajt_10_Hex, Bajt_11_Hex As String
        Dim Bajt_12_Hex, Bajt_13_Hex, Bajt_14_Hex As String
        Dim Bajt_15_Hex, Bajt_16_Hex As String

        Bajt_1_Hex = Hex(S1) : If Len(Bajt_1_Hex) < 2 Then Bajt_1_Hex = "0" & Bajt_1_Hex
        Bajt_2_Hex = Hex(S2) : If Len(Bajt_2_Hex) < 2 Then Bajt_2_Hex = "0" & Bajt_2_Hex
        Bajt_3_Hex = Hex(S3) : If Len(Bajt_3_Hex) < 2 Then Bajt_3_Hex = "0" & Bajt_3_Hex
        Bajt_4_Hex = Hex(S4) : If Len(Bajt_4_Hex) < 2 Then Bajt_4_Hex = "0" & Bajt_4_Hex
        Bajt_5_Hex = Hex(S5) : If Len(Bajt_5_Hex) < 2 Then Bajt_5_Hex = "0" & Bajt_5_Hex
        Bajt_6_Hex = Hex(S6) : If Len(Bajt_6_Hex) < 2 Then Bajt_6_Hex = "0" & Bajt_6_Hex
        Bajt_7_Hex = Hex(S7) : If Len(Bajt_7_Hex) < 2 Then Bajt_7_Hex = "0" & Bajt_7_Hex
        Bajt_8_Hex = Hex(S8) : If Len(Bajt_8_Hex) < 2 Then Bajt_8_Hex = "0" & Bajt_8_Hex
        Bajt_9_Hex = Hex(S9) : If Len(Bajt_9_Hex) < 2 Then Bajt_9_Hex = "0" & Bajt_9_Hex
        Bajt_10_Hex = Hex(S10) : If Len(Bajt_10_Hex) < 2 Then Bajt_10_Hex = "0" & Bajt_10_Hex
        Bajt_11_Hex = Hex(S11) : If Len(Bajt_11_Hex) < 2 Then Bajt_11_Hex = "0" & Bajt_11_Hex
        Bajt_12_Hex = Hex(S12) : If Len(Bajt_12_Hex) < 2 Then Bajt_12_Hex = "0" & Bajt_12_Hex
        Bajt_13_Hex = Hex(S13) : If Len(Bajt_13_Hex) < 2 Then Bajt_13_Hex = "0" & Bajt_13_Hex
        Bajt_14_Hex = Hex(S14) : If Len(Bajt_14_Hex) < 2 Then Bajt_14_Hex = "0" & Bajt_14_Hex
        Bajt_15_Hex = Hex(S15) : If Len(Bajt_15_Hex) < 2 Then Bajt_15_Hex = "0" & Bajt_15_Hex
        Bajt_16_Hex = Hex(S16) : If Len(Bajt_16_Hex) < 2 Then Bajt_16_Hex = "0" & Bajt_16_Hex

        Znaki = Bajt_1_Hex & Bajt_2_Hex & Bajt_3_Hex & Bajt_4_Hex & Bajt_5_Hex & Bajt_6_Hex & _
                Bajt_7_Hex & Bajt_8_Hex & Bajt_9_Hex & Bajt_10_Hex & Bajt_11_Hex & Bajt_12_Hex & _
                Bajt_13_Hex & Bajt_14_Hex & Bajt_15_Hex & Bajt_16_Hex
        ' The register starts with both bytes at 255, so all sixteen bits are set.
        CRC_H = 255
        CRC_L = 255

        ' Two zero bytes are appended and fed through the register after the data, so the final
        ' register value is the CRC. With sixteen bytes the text is 36 characters and the loop
        ' below runs 18 times.
        Znaki = Znaki & "0000"

        Dlu = Len(Znaki)

        ' gg walks the text two characters at a time from 1. With Dlu = 36, the last pass reads
        ' characters 35 and 36.
        gg = 1
lapij:
        X = Mid(Znaki, gg, 2)
        ' X now holds the byte's decimal value as text, which is read through Val.
        X = Hex_Dec(X)

        ' Eight steps per byte, most significant data bit first. After each step the data is
        ' doubled mod 256 so the next bit sits at 128.
        NNN = 8
        While NNN > 0

            ' CRC_H above 127 means the register's top bit is set and is about to be shifted out,
            ' so the tap values are XORed in before the shift.
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136   'tak pierwszy warunek
                CRC_L = CRC_L Xor 16

                ' The 16-bit left shift is done byte by byte: bit 7 of CRC_L carries into bit 0 of
                ' CRC_H, and CRC_H's own top bit is dropped by the Mod 256.
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                ' In this branch the incoming data bit enters bit 0 of CRC_L inverted: a 1 bit (X
                ' above 127) leaves bit 0 clear, and a 0 bit sets it.
                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If

            Else 'drugi warunek
                ' XOR with 0 changes nothing, so without the top bit only the plain shift happens.
                CRC_H = CRC_H Xor 0   'tak drugi warunek
                CRC_L = CRC_L Xor 0

                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                ' Here the data bit enters bit 0 of CRC_L unchanged.
                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If

            End If

            ' Drops the consumed top bit from the data byte.
            X = (Val(X) * 2) Mod 256
            NNN = NNN - 1
        End While

        gg = gg + 2
        ' Repeats for the next pair until the text is used up.
        If gg < Dlu Then GoTo lapij

    End Sub

    ''' <summary>
    ''' Computes the same CRC as LICZENIE_CCITT, but its input is already hex text. Od1A to Od16A
    ''' are concatenated directly, so each must be exactly two uppercase hex digits for the pairs to
    ''' line up. It resets and overwrites CRC_H and CRC_L the same way.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        'Obliczanie CRC CCITT
        Dim NNN, gg As Short
        Dim Dlu As Integer
        Dim X As String
        Dim Znaki As String

        Znaki = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & _
                Od13A & Od14A & Od15A & Od16A

        CRC_H = 255
        CRC_L = 255

        Znaki = Znaki & "0000"

        Dlu = Len(Znaki)

        gg = 1
lapij:
        ' Each pass takes one byte pair, and the per-bit steps below match LICZENIE_CCITT step for
        ' step.
        X = Mid(Znaki, gg, 2)
        X = Hex_Dec(X)

        NNN = 8
        While NNN > 0

            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136   'tak pierwszy warunek
                CRC_L = CRC_L Xor 16

                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                End If

            Else 'drugi warunek
                CRC_H = CRC_H Xor 0   'tak drugi warunek
                CRC_L = CRC_L Xor 0

                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256
                    CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If

                If Val(X) > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                    CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If

            End If

            X = (Val(X) * 2) Mod 256
            NNN = NNN - 1
        End While

        gg = gg + 2
        If gg < Dlu Then GoTo lapij

    End Sub
End Class
End Namespace
