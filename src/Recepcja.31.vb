' Helpers for hexadecimal and bit-string conversion on a form, plus two routines that compute a
' 16-bit CRC over a 16-byte frame into the shared fields CRC_H and CRC_L.
' Przeksztalcenie_Hex_na_Bity and Przeksztalcenie_Bity_na_Hex convert between a two-character hex
' byte and an eight-character string of "0"/"1", most significant bit first. Dec_Hex and Hex_Dec
' convert between a number and two-character hex text. Both CRC routines first build the frame as
' a string of 32 hex characters, then walk it two characters at a time, using Hex_Dec to turn each
' pair back into a byte before feeding its bits into the register.
Imports System
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.Security
Imports System.Drawing.Printing

Namespace Hotel
Partial Public Class Recepcja
    Inherits Form

    ''' <summary>
    ''' Turns a hex byte string into eight "0"/"1" characters by looking up each character's 4-bit
    ''' pattern, for example "3C" becomes "0011" plus "1100", giving "00111100". Only the uppercase
    ''' digits 0-9 and A-F are recognised.
    ''' </summary>
    Public Function Przeksztalcenie_Hex_na_Bity(ByVal Bajt) '. . PRZEKSZTAĹ‚CENIE Z HEX NA BITY  . 

        On Error Resume Next

        ' The first nibble assigns Bity outright, replacing this starting value, and the second
        ' nibble is appended to it.
        Dim Bity As String = "00000000"


        '............. 1 Cyfra

        If Len(Bajt) = 0 Then

            Bajt = "00"

        Else

            ' The input is padded on the left so that Mid positions 1 and 2 always hold the high
            ' and low nibble: an empty value becomes "00" and "7" becomes "07".
            If Len(Bajt) = 1 Then
                Bajt = "0" & Bajt
            End If

        End If

        ' High nibble: the character at position 1 chooses the first four bits.
        If Mid(Bajt, 1, 1) = "0" Then

            Bity = "0000"

        Else

            If Mid(Bajt, 1, 1) = "1" Then

                Bity = "0001"

            Else

                If Mid(Bajt, 1, 1) = "2" Then

                    Bity = "0010"

                Else

                    If Mid(Bajt, 1, 1) = "3" Then

                        Bity = "0011"

                    Else

                        If Mid(Bajt, 1, 1) = "4" Then

                            Bity = "0100"

                        Else

                            If Mid(Bajt, 1, 1) = "5" Then

                                Bity = "0101"

                            Else

                                If Mid(Bajt, 1, 1) = "6" Then

                                    Bity = "0110"

                                Else

                                    If Mid(Bajt, 1, 1) = "7" Then

                                        Bity = "0111"

                                    Else

                                        If Mid(Bajt, 1, 1) = "8" Then

                                            Bity = "1000"

                                        Else

                                            If Mid(Bajt, 1, 1) = "9" Then

                                                Bity = "1001"

                                            Else

                                                If Mid(Bajt, 1, 1) = "A" Then

                                                    Bity = "1010"

                                                Else

                                                    If Mid(Bajt, 1, 1) = "B" Then

                                                        Bity = "1011"

                                                    Else

                                                        If Mid(Bajt, 1, 1) = "C" Then

                                                            Bity = "1100"

                                                        Else

                                                            If Mid(Bajt, 1, 1) = "D" Then

                                                                Bity = "1101"

                                                            Else

                                                                If Mid(Bajt, 1, 1) = "E" Then

                                                                    Bity = "1110"

                                                                Else

                                                                    If Mid(Bajt, 1, 1) = "F" Then

                                                                        Bity = "1111"

                                                                    End If

                                                                End If

                                                            End If

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

            End If

        End If


        '.............. 2 Cyfra


        If Mid(Bajt, 2, 1) = "0" Then

            ' Low nibble: the character at position 2 chooses the four bits appended after the
            ' high nibble.
            Bity = Bity & "0000"

        Else

            If Mid(Bajt, 2, 1) = "1" Then

                Bity = Bity & "0001"

            Else

                If Mid(Bajt, 2, 1) = "2" Then

                    Bity = Bity & "0010"

                Else

                    If Mid(Bajt, 2, 1) = "3" Then

                        Bity = Bity & "0011"

                    Else

                        If Mid(Bajt, 2, 1) = "4" Then

                            Bity = Bity & "0100"

                        Else

                            If Mid(Bajt, 2, 1) = "5" Then

                                Bity = Bity & "0101"

                            Else

                                If Mid(Bajt, 2, 1) = "6" Then

                                    Bity = Bity & "0110"

                                Else

                                    If Mid(Bajt, 2, 1) = "7" Then

                                        Bity = Bity & "0111"
                                    Else

                                        If Mid(Bajt, 2, 1) = "8" Then

                                            Bity = Bity & "1000"

                                        Else

                                            If Mid(Bajt, 2, 1) = "9" Then

                                                Bity = Bity & "1001"

                                            Else

                                                If Mid(Bajt, 2, 1) = "A" Then

                                                    Bity = Bity & "1010"

                                                Else

                                                    If Mid(Bajt, 2, 1) = "B" Then

                                                        Bity = Bity & "1011"

                                                    Else

                                                        If Mid(Bajt, 2, 1) = "C" Then

                                                            Bity = Bity & "1100"

                                                        Else

                                                            If Mid(Bajt, 2, 1) = "D" Then

                                                                Bity = Bity & "1101"

                                                            Else

                                                                If Mid(Bajt, 2, 1) = "E" Then

                                                                    Bity = Bity & "1110"

                                                                Else

                                                                    If Mid(Bajt, 2, 1) = "F" Then

                                                                        Bity = Bity & "1111"

                                                                    End If

                                                                End If

                                                            End If

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

            End If

        End If

        Return Bity


    End Function

    ''' <summary>
    ''' The inverse of Przeksztalcenie_Hex_na_Bity: it reads eight characters, most significant
    ''' first, and returns two uppercase hex digits. Any character other than "1" counts as a zero
    ''' bit.
    ''' </summary>
    Public Function Przeksztalcenie_Bity_na_Hex(ByVal Bity) '. . PRZEKSZTAĹ‚CENIE Z BITÓW NA HEX  . 

        Dim Liczba As Integer
        Dim Bajt As String = "00"

        ' The string "0" is converted implicitly to the integer 0, which is the starting sum.
        Liczba = "0"

        ' Position 8 is the least significant bit (weight 1) and position 1 the most significant
        ' (weight 128). For example, "00111100" sums to 32+16+8+4 = 60.
        If Mid(Bity, 8, 1) = "1" Then

            Liczba = Liczba + 1

        End If

        If Mid(Bity, 7, 1) = "1" Then

            Liczba = Liczba + 2

        End If

        If Mid(Bity, 6, 1) = "1" Then

            Liczba = Liczba + 4

        End If

        If Mid(Bity, 5, 1) = "1" Then

            Liczba = Liczba + 8

        End If

        If Mid(Bity, 4, 1) = "1" Then

            Liczba = Liczba + 16

        End If

        If Mid(Bity, 3, 1) = "1" Then

            Liczba = Liczba + 32

        End If

        If Mid(Bity, 2, 1) = "1" Then

            Liczba = Liczba + 64

        End If

        If Mid(Bity, 1, 1) = "1" Then

            Liczba = Liczba + 128

        End If

        ' With eight bits the sum lies in 0-255, so Hex gives one or two digits: 60 gives "3C",
        ' and 5 gives "5", which the next step pads to "05".
        Bajt = Hex(Liczba)

        If Len(Bajt) < 2 Then

            Bajt = "0" & Bajt

        End If

        Return Bajt

    End Function

    ''' <summary>
    ''' Formats a number as uppercase hex with at least two digits, for example 10 gives "A" and
    ''' then "0A". Values above 255 give more than two digits.
    ''' </summary>
    Public Function Dec_Hex(ByVal Znak) '.   funkcje  HEX
        On Error Resume Next


        Dim Bajt As String
        Bajt = Hex(Znak)

        If Len(Bajt) < 2 Then
            Bajt = "0" & Bajt
        End If


        Return Bajt

    End Function

    ''' <summary>
    ''' Parses one or two hex characters into a number, using only the first two. Each letter A-F is
    ''' replaced by its value 10-15, while the digits 0-9 stay as text and are converted implicitly
    ''' in the arithmetic.
    ''' </summary>
    Public Function Hex_Dec(ByVal Znak) '.   funkcje  HEX
        On Error Resume Next

        Dim Cyf_1, Cyf_2 As String
        Dim Liczba As Int16 = 0


        '...............1 Cyfra

        If Len(Znak) > 1 Then

            ' Cyf_1 and Cyf_2 are both declared as String, so assigning 10 stores "10". The
            ' multiplication and addition below convert these strings back to numbers.
            Cyf_1 = Mid(Znak, 1, 1)

            If Cyf_1 = "A" Then

                Cyf_1 = 10

            Else

                If Cyf_1 = "B" Then

                    Cyf_1 = 11

                Else

                    If Cyf_1 = "C" Then

                        Cyf_1 = 12

                    Else

                        If Cyf_1 = "D" Then

                            Cyf_1 = 13

                        Else

                            If Cyf_1 = "E" Then

                                Cyf_1 = 14

                            Else

                                If Cyf_1 = "F" Then

                                    Cyf_1 = 15

                                End If

                            End If

                        End If

                    End If

                End If

            End If


            ' .. ................. 2 Cyfra


            Cyf_2 = Mid(Znak, 2, 1)

            If Cyf_2 = "A" Then

                Cyf_2 = 10

            Else

                If Cyf_2 = "B" Then

                    Cyf_2 = 11

                Else

                    If Cyf_2 = "C" Then

                        Cyf_2 = 12

                    Else

                        If Cyf_2 = "D" Then

                            Cyf_2 = 13

                        Else

                            If Cyf_2 = "E" Then

                                Cyf_2 = 14

                            Else

                                If Cyf_2 = "F" Then

                                    Cyf_2 = 15

                                End If

                            End If

                        End If

                    End If

                End If

            End If


            ' For example, "AC" gives 10*16 + 12 = 172. A lowercase or otherwise unrecognised
            ' character makes the conversion throw, and On Error Resume Next then skips this
            ' assignment, so the function returns 0.
            Liczba = CShort((Cyf_1) * 16 + (Cyf_2))


        Else

            If Len(Znak) = 1 Then

                ' A single character is treated as the low digit alone, for example "B" gives 11.
                Cyf_2 = Znak


                If Cyf_2 = "A" Then

                    Cyf_2 = 10

                Else

                    If Cyf_2 = "B" Then

                        Cyf_2 = 11

                    Else

                        If Cyf_2 = "C" Then

                            Cyf_2 = 12

                        Else

                            If Cyf_2 = "D" Then

                                Cyf_2 = 13

                            Else

                                If Cyf_2 = "E" Then

                                    Cyf_2 = 14

                                Else

                                    If Cyf_2 = "F" Then

                                        Cyf_2 = 15

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If


                Liczba = CShort(Cyf_2)

            Else

                ' Empty input gives 0, and so does any other length that reaches this branch,
                ' because Liczba already starts at 0.
                If Len(Znak) = 0 Then

                    Liczba = 0

                End If

            End If

        End If

        ' The result is an Int16; two hex digits give a value from 0 to 255.
        Return Liczba

    End Function

    ''' <summary>
    ''' Computes a 16-bit CRC over the bytes held in S1 to S16 and leaves the high and low bytes in
    ''' CRC_H and CRC_L. Each byte is formatted as two hex digits before the frame is processed.
    ''' </summary>
    Private Sub LICZENIE_CCITT()
        On Error Resume Next


        Dim i, Ile As Int16
        Dim Dlug As Integer
        Dim Ramka As String
        Dim Daneq As String


        Dim o1 As String
        Dim o2 As String
        Dim o3 As String
        Dim o4 As String
        Dim o5 As String
        Dim o6 As String
        Dim o7 As String
        Dim o8 As String
        Dim o9 As String
        Dim o10 As String
        Dim o11 As String
        Dim o12 As String
        Dim o13 As String
        Dim o14 As String
        Dim o15 As String
        Dim o16 As String

        ' Every byte is padded to exactly two hex characters, so that the frame is 32 characters
        ' long and the two-character stepping below stays aligned with byte boundaries.
        o1 = Hex(S1)
        If Len(o1) < 2 Then

            o1 = "0" & o1

        End If

        o2 = Hex(S2)
        If Len(o2) < 2 Then

            o2 = "0" & o2

        End If


        o3 = Hex(S3)
        If Len(o3) < 2 Then

            o3 = "0" & o3

        End If


        o4 = Hex(S4)
        If Len(o4) < 2 Then

            o4 = "0" & o4

        End If


        o5 = Hex(S5)
        If Len(o5) < 2 Then

            o5 = "0" & o5

        End If


        o6 = Hex(S6)
        If Len(o6) < 2 Then

            o6 = "0" & o6

        End If


        o7 = Hex(S7)
        If Len(o7) < 2 Then

            o7 = "0" & o7

        End If


        o8 = Hex(S8)

        If Len(o8) < 2 Then

            o8 = "0" & o8

        End If


        o9 = Hex(S9)
        If Len(o9) < 2 Then

            o9 = "0" & o9

        End If


        o10 = Hex(S10)
        If Len(o10) < 2 Then

            o10 = "0" & o10

        End If


        o11 = Hex(S11)
        If Len(o11) < 2 Then

            o11 = "0" & o11

        End If


        o12 = Hex(S12)
        If Len(o12) < 2 Then

            o12 = "0" & o12

        End If


        o13 = Hex(S13)
        If Len(o13) < 2 Then

            o13 = "0" & o13

        End If


        o14 = Hex(S14)
        If Len(o14) < 2 Then

            o14 = "0" & o14

        End If


        o15 = Hex(S15)
        If Len(o15) < 2 Then

            o15 = "0" & o15

        End If


        o16 = Hex(S16)
        If Len(o16) < 2 Then

            o16 = "0" & o16

        End If


        ' The bytes are concatenated in order, with S1 first, so S1 is fed into the register
        ' first.
        Ramka = o1 & o2 & o3 & o4 & o5 & o6 & o7 & o8 & o9 & o10 & o11 & o12 & o13 & o14 & o15 & o16


        ' The register starts at FFFF, with both bytes set to 255.
        CRC_H = 255
        CRC_L = 255

        ' Two zero bytes are appended so that all 16 data bits are shifted through the register.
        ' This gives an 18-byte string of 36 characters, and after the last byte the register
        ' holds the remainder.
        Ramka = Ramka & "0000"

        Dlug = Len(Ramka)

        i = 1

401:

        ' Takes the two hex characters at position i, which form the next byte, and Hex_Dec turns
        ' them into 0-255. Daneq is declared as String but holds this number through implicit
        ' conversion.
        Daneq = Mid(Ramka, i, 2)

        Daneq = Hex_Dec(Daneq)

        ' Processes the byte's eight bits from most to least significant. Each step shifts the
        ' 16-bit register CRC_H:CRC_L left by one place and brings in the current data bit at the
        ' bottom.
        For Ile = 8 To 1 Step -1


            ' When the register's top bit is set, it is XORed with 8810 hex before the shift.
            ' After the shift this is the same as XOR 1020, and inverting the incoming data bit
            ' below supplies the remaining 1, so the whole step equals a shift followed by XOR
            ' with the polynomial 1021 hex.
            If CRC_H > 127 Then

                CRC_H = CRC_H Xor 136

                CRC_L = CRC_L Xor 16

                If CRC_L > 127 Then

                    CRC_H = (CRC_H * 2) Mod 256

                    CRC_H = CRC_H + 1

                Else

                    CRC_H = (CRC_H * 2) Mod 256

                End If


                ' Because of the XOR folded in above, the incoming bit is inverted here: a data
                ' bit of 1 (Daneq above 127) shifts in 0, and a data bit of 0 shifts in 1.
                If Daneq > 127 Then

                    CRC_L = (CRC_L * 2) Mod 256

                Else

                    CRC_L = (CRC_L * 2) Mod 256

                    CRC_L = CRC_L + 1

                End If


            Else

                ' If the top bit is clear, there is a plain shift: XOR with 0 leaves both bytes
                ' unchanged. Bit 7 of CRC_L carries into bit 0 of CRC_H, and Mod 256 drops CRC_H's
                ' old top bit.
                CRC_H = CRC_H Xor 0

                CRC_L = CRC_L Xor 0

                If CRC_L > 127 Then

                    CRC_H = (CRC_H * 2) Mod 256

                    CRC_H = CRC_H + 1

                Else

                    CRC_H = (CRC_H * 2) Mod 256

                End If


                ' Here the data bit enters CRC_L's lowest bit unchanged.
                If Daneq > 127 Then

                    CRC_L = (CRC_L * 2) Mod 256

                    CRC_L = CRC_L + 1

                Else

                    CRC_L = (CRC_L * 2) Mod 256

                End If

            End If


            ' Shifts the data byte left so that its next bit becomes bit 7, which the test above
            ' checks. Mod 256 keeps it within one byte.
            Daneq = (Daneq * 2) Mod 256


        Next

        ' Moves on by two characters, which is one byte. The 36-character frame is visited at
        ' positions 1, 3, ... 35, so all 18 bytes are processed.
        i = i + 2

        ' A label and GoTo are used as the outer byte loop, which ends once i reaches 37.
        If i < Dlug Then GoTo 401

    End Sub

    ''' <summary>
    ''' Does the same CRC calculation as LICZENIE_CCITT, but over bytes already held as hex text in
    ''' Od1A to Od16A. Each of these must be exactly two characters, or the frame will not line up
    ''' with the two-character stepping.
    ''' </summary>
    Private Sub LICZENIE_CCITT_HEX()
        On Error Resume Next
        Dim i, Ile As Int16
        Dim Dlug As Integer
        Dim Ramka As String
        Dim Daneq As String


        ' The hex strings are joined directly, without formatting or padding, in the order Od1A to
        ' Od16A.
        Ramka = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A



        ' The steps from here to the end match LICZENIE_CCITT: the register starts at FFFF, two
        ' zero bytes are appended, and each byte goes in most significant bit first using the
        ' folded 1021 polynomial.
        CRC_H = 255
        CRC_L = 255

        Ramka = Ramka & "0000"

        Dlug = Len(Ramka)

        i = 1

401:

        ' Hex_Dec turns each two-character pair into a byte value. A pair that is not valid
        ' uppercase hex gives 0, so it is fed into the register as a zero byte.
        Daneq = Mid(Ramka, i, 2)

        Daneq = Hex_Dec(Daneq)

        For Ile = 8 To 1 Step -1


            If CRC_H > 127 Then

                CRC_H = CRC_H Xor 136

                CRC_L = CRC_L Xor 16

                If CRC_L > 127 Then

                    CRC_H = (CRC_H * 2) Mod 256

                    CRC_H = CRC_H + 1

                Else

                    CRC_H = (CRC_H * 2) Mod 256

                End If


                If Daneq > 127 Then

                    CRC_L = (CRC_L * 2) Mod 256

                Else

                    CRC_L = (CRC_L * 2) Mod 256

                    CRC_L = CRC_L + 1

                End If


            Else

                CRC_H = CRC_H Xor 0

                CRC_L = CRC_L Xor 0

                If CRC_L > 127 Then

                    CRC_H = (CRC_H * 2) Mod 256

                    CRC_H = CRC_H + 1

                Else

                    CRC_H = (CRC_H * 2) Mod 256

                End If


                If Daneq > 127 Then

                    CRC_L = (CRC_L * 2) Mod 256

                    CRC_L = CRC_L + 1

                Else

                    CRC_L = (CRC_L * 2) Mod 256

                End If

            End If


            Daneq = (Daneq * 2) Mod 256


        Next

        i = i + 2

        ' Repeats until every byte, including the two appended zero bytes, has passed through.
        ' CRC_H and CRC_L then hold the result for the code that reads them.
        If i < Dlug Then GoTo 401

    End Sub


End Class
End Namespace
