' Partial form code for the Start window: a confirmation-code check that rewrites elarminit.txt, a
' permission gate for the Administracja dialog, saving server names, and two device exchanges. The
' first exchange is an 8-byte request and reply over SerialPort1 that yields a card number in
' KartaX. The second is an 18-byte UDP frame sent to AdresBR on port 1007, retried until its reply
' matches CRC_H/CRC_L. Methods share state through class fields (Od1–Od18, S1–S16, Kd/Kdd,
' CRC_H/CRC_L, Przyszlo_LAN), so inputs must be set before each helper call and outputs read right
' after it. Every method runs under On Error Resume Next, so a failing step is skipped and fields
' keep their reset values.
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

#Region " Deklaracje & Properties"



#End Region


    ''' <summary>
    ''' Returns four uppercase hex digits. The high byte G comes first and the low byte D second,
    ''' and each is zero-padded to two digits.
    ''' </summary>
    Public Overloads Function SZYFR_CCITT(ByVal Kod_prog As String)

        On Error Resume Next

        ' G:D act as one 16-bit register, G high and D low, starting at &H81 (129) and &H38 (56).
        Dim G As Short = 129
        Dim N As String
        Dim D As Short = 56
        Dim M As String
        Dim J As Integer
        Dim I As Short
        Dim C As Short

        ' Four zero digits are two extra zero bytes pushed through the register after the data.
        ' For a 6-digit input, J = 10 and C runs 1, 3, 5, 7, 9, which is 5 bytes.
        Kod_prog = Kod_prog & "0000"

        J = Len(Kod_prog)

        C = 1

zz:
        ' Takes two hex digits per pass. An odd-length input leaves a single digit in the last
        ' data pair.
        Dim X As String = Mid(Kod_prog, C, 2)

        X = Hex_Dec(X)

        I = 8

        ' Eight passes, one per bit of X, taking the top bit first.
        While I > 0


            ' When G's top bit is set, XOR with &H88/&H10 and then shift left. The net effect is
            ' (G:D << 1) XOR &H1021, with the data bit entering at D's low end. That is why the
            ' data bit is inverted in this branch (X > 127 adds nothing) but not in the other.
            If G > 127 Then
                G = G Xor &H88
                D = D Xor &H10

                ' D's top bit carries into G's low bit, making the two bytes shift as one 16-bit
                ' value.
                If D > 127 Then
                    G = (G * 2) Mod 256
                    G = G + 1
                Else
                    G = (G * 2) Mod 256
                End If

                If X > 127 Then
                    D = (D * 2) Mod 256
                Else
                    D = (D * 2) Mod 256
                    D = D + 1
                End If
            Else
                ' XOR with zero leaves G and D unchanged. This branch is a plain shift that feeds
                ' in the data bit.
                G = G Xor &H0
                D = D Xor &H0


                If D > 127 Then
                    G = (G * 2) Mod 256
                    G = G + 1
                Else
                    G = (G * 2) Mod 256
                End If

                If X > 127 Then
                    D = (D * 2) Mod 256
                    D = D + 1
                Else
                    D = (D * 2) Mod 256
                End If
            End If

            ' Moves the next data bit into the top position tested by X > 127.
            X = (X * 2) Mod 256

            I = I - 1

        End While

        C = C + 2

        If C < J Then GoTo zz

        N = Hex(G)

        If Len(N) < 2 Then N = "0" & N

        M = Hex(D)

        If Len(M) < 2 Then M = "0" & M

        Return N & M

    End Function

#Region " Developer code"
    Private Sub Klawisz_potwierdzenie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_potwierdzenie.Click

        On Error Resume Next

        ' Kd and Kdd are shared fields: Kd must be set before each Koduj call, and Kdd read right
        ' after it. Only the first six characters are used. Missing positions give "", since Mid
        ' past the end returns an empty string.
        Dana = Text_blok.Text
        Znak = ""

        Kd = Mid(Dana, 1, 1)
        Koduj()
        Znak = Znak & Kdd

        Kd = Mid(Dana, 2, 1)
        Koduj()
        Znak = Znak & Kdd

        Kd = Mid(Dana, 3, 1)
        Koduj()
        Znak = Znak & Kdd

        Kd = Mid(Dana, 4, 1)
        Koduj()
        Znak = Znak & Kdd

        Kd = Mid(Dana, 5, 1)
        Koduj()
        Znak = Znak & Kdd

        Kd = Mid(Dana, 6, 1)
        Koduj()
        Znak = Znak & Kdd

        ' On a match, characters 15–22 of the first field in elarminit.txt are replaced with
        ' "42997169". For example, a 32-character field gives 14 + 8 + 10 = 32 characters, plus 4
        ' check digits from SZYFR_CCITT, for 36 in total. Either outcome ends the process.
        If Znak = Text_rozb.Text Then
            FileOpen(1, Zmienne_publiczne.FolderPlikow & "\Hotel\elarminit.txt", OpenMode.Input)
            Dim X As String = ""
            Input(1, X)
            FileClose(1)
            Dim Y As String = Mid(X, 1, 14) & "42997169" & Mid(X, 23, 10)
            Sleep(100)
            Dim Z As String = Y & SZYFR_CCITT(Y)
            FileOpen(1, Zmienne_publiczne.FolderPlikow & "\Hotel\elarminit.txt", OpenMode.Output)
            PrintLine(1, Z)
            FileClose(1)
            MsgBox("Prosze ponownie uruchomić program", MsgBoxStyle.Information, "Zalvanix")
            End

        Else

            MsgBox("ERROR", MsgBoxStyle.Critical, "Zalvanix")
            End

        End If

    End Sub

    Private Sub Klawisz_Administracja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Administracja.Click

        On Error Resume Next

        ' Only StatusPin "0" or "1" may open the dialog.
        If StatusPin = "0" Or StatusPin = "1" Then
            ' Closing first is needed because ShowDialog refuses a form that is already visible.
            Administracja.Close()

            Administracja.ShowDialog()


            Administracja.Close()
        Else
            MsgBox("Nie masz uprawnień do uruchomienia tej funkcji", MsgBoxStyle.Critical, "Zalvanix")
        End If

    End Sub

    ''' <summary>
    ''' Saves the two names and then ends the process.
    ''' </summary>
    Private Sub Klawisz_zapisz_nazwe_serwera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_zapisz_nazwe_serwera.Click
        On Error Resume Next

        ' Both names go under application "Zalvanix", section "Properties". They must be read back
        ' with the same keys.
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", txtNazwa_serwera.Text)
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", txtNazwa_SQL.Text)

        Ramka_Serwer.Visible = False

        End

    End Sub


    Private Sub Czytnik_kart_USB_odczyt_karty()

        On Error Resume Next

        ' Resets Od1–Od14 to "0", so a short or missing reply leaves stale bytes out of the card
        ' number.
        Od1 = "0"
        Od2 = "0"
        Od3 = "0"
        Od4 = "0"
        Od5 = "0"
        Od6 = "0"
        Od7 = "0"
        Od8 = "0"
        Od9 = "0"
        Od10 = "0"
        Od11 = "0"
        Od12 = "0"
        Od13 = "0"
        Od14 = "0"

        SerialPort1.PortName = PortCz
        SerialPort1.Open()

        Dim SerialIn As [String] = String.Concat(Chr(235), Chr(187), Chr(155), Chr(0), Chr(0), Chr(0), Chr(0), Chr(0))
        ' Characters are turned into bytes through Encoding.Default, so values above 127 depend on
        ' the system's ANSI code page.
        Dim array As Byte() = System.Text.Encoding.Default.GetBytes(SerialIn)
        SerialPort1.Write(array, 0, array.Length)

        Sleep(20)

        ' Waits a fixed 20 ms and reads only if all 8 reply bytes have arrived. Otherwise Od1–Od8
        ' stay "0".
        If SerialPort1.BytesToRead >= 8 Then

            Od1 = SerialPort1.ReadByte
            Od2 = SerialPort1.ReadByte
            Od3 = SerialPort1.ReadByte
            Od4 = SerialPort1.ReadByte
            Od5 = SerialPort1.ReadByte
            Od6 = SerialPort1.ReadByte
            Od7 = SerialPort1.ReadByte
            Od8 = SerialPort1.ReadByte

        End If

        ' A first byte of E5 takes seven bytes (Od2–Od8). A first byte of EA takes four (Od3–Od6),
        ' skipping Od2. Anything else gives an empty KartaX.
        If Dec_Hex(Od1) = "E5" Then

            KartaX = Dec_Hex(Od2) & Dec_Hex(Od3) & Dec_Hex(Od4) & Dec_Hex(Od5) & Dec_Hex(Od6) & Dec_Hex(Od7) & Dec_Hex(Od8)

        ElseIf Dec_Hex(Od1) = "EA" Then

            KartaX = Dec_Hex(Od3) & Dec_Hex(Od4) & Dec_Hex(Od5) & Dec_Hex(Od6)

        Else

            KartaX = ""

        End If

        SerialPort1.Close()

    End Sub

    Private Sub Wpisz_na_adresie_LAN()

        On Error Resume Next

        ' Rebinds local port 1007 so the receive thread and Send use one fresh socket.
        Client.Close()

        Client = New UdpClient(1007)

        Dim Sprawdz As String = ""

        Sprawdz = "nie"

        Dim iProbaNr As Integer

        iProbaNr = "0"

Retry:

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

        S1 = 235
        S2 = 187
        S3 = 191
        S4 = Ktora

        ' Karta and Uprawnienia each give four bytes from their first eight hex digits, taken in
        ' pairs.
        S5 = Hex_Dec(Mid(Karta, 1, 2))
        S6 = Hex_Dec(Mid(Karta, 3, 2))
        S7 = Hex_Dec(Mid(Karta, 5, 2))
        S8 = Hex_Dec(Mid(Karta, 7, 2))

        S9 = Hex_Dec(Mid(Uprawnienia, 1, 2))
        S10 = Hex_Dec(Mid(Uprawnienia, 3, 2))
        S11 = Hex_Dec(Mid(Uprawnienia, 5, 2))
        S12 = Hex_Dec(Mid(Uprawnienia, 7, 2))

        S13 = 0

        S14 = AdrHI
        S15 = AdrLO


        ' S16 is the byte sum of S1–S15 modulo 256. The first three bytes alone give 613 mod 256 =
        ' 101.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256


        ' CRC_H and CRC_L, read after this call and appended after S16, complete the 18-byte
        ' frame.
        LICZENIE_CCITT()

        Dim SerialIn As [String] = String.Concat(Chr(S1), Chr(S2), Chr(S3), Chr(S4), Chr(S5), Chr(S6), Chr(S7), Chr(S8), Chr(S9), Chr(S10), Chr(S11), Chr(S12), Chr(S13), Chr(S14), Chr(S15), Chr(S16), Chr(CRC_H), Chr(CRC_L))

        Dim remoteEndPoint As IPEndPoint
        Dim thdUDPReceive As Thread

        remoteEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)

        ' The receiver starts before Send so an early reply is not missed.
        thdUDPReceive = New Thread(AddressOf Receivedata)
        thdUDPReceive.IsBackground = True
        thdUDPReceive.Start()

        Dim data As Byte() = System.Text.Encoding.Default.GetBytes(SerialIn)
        Client.Send(data, data.Length, remoteEndPoint)


        Dim MojegoAdresuNieMa As Integer

        MojegoAdresuNieMa = "0"

        CzasStart = DateAndTime.Timer

        ' Timer counts seconds since midnight, and the modulo lets the wait cross midnight. For
        ' elapsed time e, the left side is e + 1, so the loop waits about 2 seconds.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            System.Windows.Forms.Application.DoEvents()

            'Tutaj IF sprawdzenia czy jest to komenda odebrana

            If Len(Przyszlo_LAN) > (35 + MojegoAdresuNieMa) Then

                ' Looks for the frame start at offset MojegoAdresuNieMa. A mismatch advances the
                ' offset by one per pass, and the next pass needs one more character than before.
                If Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 3, 1))) = "EBC" Then


                    ' Each value joins the Hex of two received characters. For example, codes 14
                    ' and 11 give "EB", which is 235. So 36 characters yield Od1–Od18.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, MojegoAdresuNieMa + 36, 1)))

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

                    LICZENIE_CCITT_HEX()

                    Exit While

                Else
                    MojegoAdresuNieMa = MojegoAdresuNieMa + 1
                End If

            End If
        End While

        thdUDPReceive.Abort()

        ' Od17/Od18 are compared with CRC_H/CRC_L as they stand after LICZENIE_CCITT_HEX. With no
        ' reply they stay 0.
        If Od17 = CRC_H And Od18 = CRC_L Then

            iProbaNr = "0"
            Exit Sub

        Else

            ' iProbaNr runs 0 to 10, so there are at most 11 attempts with 1 s pauses between
            ' them. After the last failure the socket is rebound and the method returns.
            If iProbaNr >= 10 Then

                Sprawdz = "tak"
                Client.Close()

                Client = New UdpClient(1007)

                Exit Sub

            Else

                Client.Close()

                Sleep(1000)

                Client = New UdpClient(1007)

                iProbaNr = iProbaNr + 1
                GoTo Retry

            End If

        End If


    End Sub

#End Region

End Class
End Namespace
