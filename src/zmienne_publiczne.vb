Imports System.Net.Sockets
Imports Microsoft.VisualBasic
Namespace Hotel
Module Zmienne_publiczne
    ''' <summary>
    ''' Created when the module is first used. It binds local UDP port 1007, and if that throws a
    ''' SocketException, for example because the port is already taken, it falls back to a client
    ''' with no fixed local port so the module still initializes.
    ''' </summary>
    Public Client As UdpClient = UtworzKlienta()

    Private Function UtworzKlienta() As UdpClient
        Try
            Return New UdpClient(1007)
        Catch ex As SocketException
            Return New UdpClient()
        End Try
    End Function
    Public Osoba As String
    Public StatusPin As String
    Public Nazwa_serwera As String = ""
    Public Data_raportu As String = ""
    Public string_bazy As String = ""
    Public NazwaKomputera As String
    Public FolderPlikow As String = ""
    Public AdresBR As String = ""
    Public Szyfr_Bazy As String
    Public Szyfr_Wersja As String
    Public Szyfr_Stanowisk As String
    Public Szyfr_Osob As String
    Public Szyfr_Przejsc As String
    Public Szyfr_Jezyk As String
    Public RodzajBaz As String
    Public RodzajWersja As String
    Public RodzajStanowisk As String
    Public RodzajOsob As String
    Public RodzajPrzejsc As String
    ''' <summary>
    ''' Both hold "x" until a program type is chosen. The Start test buttons set RodzajProgramu_KOD
    ''' to a two-digit code.
    ''' </summary>
    Public Jaki_Rodzaj_programu As String = "x"
    Public RodzajProgramu_KOD As String = "x"
    Public Autonumer As String = "99999"

    ''' <summary>
    ''' Encodes a string as the two-digit hex of each character's Asc code, then reverses the whole
    ''' hex string character by character. Example: "12" gives 31 and 32, so "3132", which is
    ''' returned as "2313".
    ''' </summary>
    Function SzyfrowaniePin(ByVal Liczba As String)
        Dim a2 As Integer
        Dim Liczbaszyfr As String
        Dim Liczba2 As String
        Dim LiczbaX As String
        Dim i As Integer
        Liczba2 = ""
        i = 1
        Dim Gb As Integer
        Dim Zn As Integer
        Gb = Len(Liczba)
        For Zn = i To Gb
            LiczbaX = Hex(Asc(Mid$(Liczba, Zn, 1)))
            ' Padding keeps every character at exactly two digits, which RozszyfrowaniePin needs
            ' to split the text back into pairs.
            If Len(LiczbaX) < 2 Then LiczbaX = "0" & LiczbaX
            Liczba2 = Liczba2 & LiczbaX

        Next

        Liczbaszyfr = ""
        a2 = 0
        a2 = Len(Liczba2)
        Do While a2 > 0
            Liczbaszyfr = Liczbaszyfr & Mid$(Liczba2, a2, 1)
            a2 = a2 - 1
        Loop
        Return Liczbaszyfr
    End Function

    ''' <summary>
    ''' Undoes SzyfrowaniePin by reversing the string back, for example "2313" to "3132", then
    ''' reading it two digits at a time through Hex_Dec and Chr, which gives "12".
    ''' </summary>
    Function RozszyfrowaniePin(ByVal Liczba As String)
        Dim a2 As Integer
        Dim Liczbaszyfr As String
        Dim Liczba2 As String
        Dim i As Integer
        Dim Gb As Integer
        Liczba2 = ""
        Gb = Len(Liczba)
        Do While Gb > 0
            Liczba2 = Liczba2 & Mid(Liczba, Gb, 1)
            Gb = Gb - 1
        Loop
        Liczbaszyfr = ""
        a2 = Len(Liczba2)
        i = 1

        For Gb = i To a2
            Liczbaszyfr = Liczbaszyfr & Chr(Hex_Dec(Mid(Liczba2, Gb, 2)))
            ' Together with Next, this advances Gb by 2 to the start of the next pair.
            Gb = Gb + 1
        Next Gb

        Return Liczbaszyfr
    End Function

    ''' <summary>
    ''' Returns uppercase hex padded to at least two digits. For example, 10 gives "0A", and values
    ''' above 255 give more than two digits.
    ''' </summary>
    Function Dec_Hex(ByVal Znak)
        Dim Liczba As String
        Liczba = Hex(Znak)
        If Len(Liczba) < 2 Then Liczba = "0" & Liczba
        Return Liczba
    End Function

    ' Four digits from the system's cryptographic generator, so that a PIN can't be worked out
    ' from the time it was made.
    Function Losowy_PIN() As String
        Dim Bajty(3) As Byte
        Dim Generator As New System.Security.Cryptography.RNGCryptoServiceProvider
        Generator.GetBytes(Bajty)
        ' The four random bytes are reduced to 0 to 9999. Adding 10000 and taking four characters
        ' from position 2 keeps leading zeros, so 42 becomes 10042 and then "0042".
        Return Mid(10000 + BitConverter.ToUInt32(Bajty, 0) Mod 10000, 2, 4)
    End Function

    ''' <summary>
    ''' Converts one or two uppercase hex digits to a number. Digits 0 to 9 stay as text and are
    ''' converted by the arithmetic, while A to F are replaced by 10 to 15. Example: "3F" gives
    ''' 3*16+15 = 63. Only the first two characters are read, and an empty string gives 0.
    ''' </summary>
    Function Hex_Dec(ByVal Znak)
        On Error Resume Next
        Dim a3 As String
        Dim b4 As String
        Dim Liczba2 As Short
        Liczba2 = 0
        If Len(Znak) > 1 Then
            a3 = Mid(Znak, 1, 1)
            If a3 = "A" Then a3 = 10
            If a3 = "B" Then a3 = 11
            If a3 = "C" Then a3 = 12
            If a3 = "D" Then a3 = 13
            If a3 = "E" Then a3 = 14
            If a3 = "F" Then a3 = 15
            b4 = Mid(Znak, 2, 1)
            If b4 = "A" Then b4 = 10
            If b4 = "B" Then b4 = 11
            If b4 = "C" Then b4 = 12
            If b4 = "D" Then b4 = 13
            If b4 = "E" Then b4 = 14
            If b4 = "F" Then b4 = 15
            ' A character that is not a hex digit, such as a lowercase letter, makes this
            ' conversion raise an error. On Error Resume Next then skips the assignment, and the
            ' function returns 0.
            Liczba2 = a3 * 16 + b4

        Else
            If Len(Znak) = 1 Then

                b4 = Znak
                If b4 = "A" Then b4 = 10
                If b4 = "B" Then b4 = 11
                If b4 = "C" Then b4 = 12
                If b4 = "D" Then b4 = 13
                If b4 = "E" Then b4 = 14
                If b4 = "F" Then b4 = 15
                Liczba2 = b4
            Else
                If Len(Znak) = 0 Then
                    Liczba2 = 0
                End If
            End If
        End If

        Return Liczba2
    End Function

End Module
End Namespace
