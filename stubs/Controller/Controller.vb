' Stand-in for one door or locker controller (a device that can't be had here). It answers the UDP
' frames that the program's own routines send, from state of its own: cards per slot, PINs per day and
' locker, events, clock, parameters and free-room dates, so what a job writes a later check reads back
' and a clear empties it. Each command below names the routines that send it.
'   mono Controller.exe TYPE[/VARIANT] ADDRESS PORT [EVENTS-FILE]
' TYPE: E1, E2, E3 (25-byte frames, CRC over bytes 1-23 in bytes 24-25) or C0, CD (18-byte frames, sum
' in byte 16, CRC over bytes 1-16 in 17-18; the reply is 36 bytes, one hex digit a byte).
' VARIANT: the E1 model in byte 4 of the test reply (30, 31 or 32; 32 when left out).
' EVENTS-FILE: events to hand out until cleared, one a line, hex: LINE GS CARD YYMMDD HHMM CODE
Module Sterownik
    Dim Typ As Byte, Wariant As Byte, RodzinaE As Boolean
    Dim Karty As New Dictionary(Of Integer, Byte())   ' slot -> 8 card bytes, 4 rights bytes
    Dim Piny As New HashSet(Of String)                ' YY-MM-DD-GS-P1-P2
    Dim Zdarzenia As New List(Of Byte())              ' line, GS, card (7), YY MM DD, hh mm, code
    Dim Wolny As New Dictionary(Of Byte, Byte())      ' GS -> free until YY MM DD
    Dim Parametry(19) As Byte                         ' E: Par1..Par20; C: bytes 10-15 of the clock frame
    Dim Przesuniecie As TimeSpan                      ' the controller's clock is Now + Przesuniecie

    Sub Main(ByVal args() As String)
        Dim t() As String = args(0).Split("/"c)
        Typ = Convert.ToByte(t(0), 16)
        RodzinaE = (Typ >> 4) = &HE
        Wariant = If(t.Length > 1, Convert.ToByte(t(1), 16), CByte(If(Typ = &HE1, &H32, 0)))
        If args.Length > 3 Then
            For Each w As String In IO.File.ReadAllLines(args(3))
                Dim p() As String = w.Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
                If w.TrimStart().StartsWith("#") OrElse p.Length < 6 Then Continue For
                Zdarzenia.Add(Bajty(p(0).PadLeft(2, "0"c) & p(1).PadLeft(2, "0"c) & p(2).PadRight(14, "0"c) & p(3) & p(4) & p(5).PadLeft(2, "0"c)))
            Next
        End If
        Dim Gniazdo As New UdpClient(New IPEndPoint(IPAddress.Parse(args(1)), CInt(args(2))))
        Console.WriteLine("{0} on {1}:{2}, {3} events", args(0), args(1), args(2), Zdarzenia.Count)
        Do
            Try
                Dim Nadawca As IPEndPoint = Nothing
                Dim r() As Byte = Gniazdo.Receive(Nadawca)
                Console.WriteLine("<- {0} {1}", Nadawca, BitConverter.ToString(r))
                Dim o() As Byte = Odpowiedz(r)
                If o Is Nothing Then Continue Do
                ' Several routines clear their receive buffer just after sending, so the reply waits a little.
                Threading.Thread.Sleep(30)
                Gniazdo.Send(o, o.Length, Nadawca)
                Console.WriteLine("-> {0}", BitConverter.ToString(o))
            Catch ex As SocketException
                Console.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    ' The reply to one request, or Nothing (no reply) for a frame with a wrong sum or CRC.
    Function Odpowiedz(ByVal r() As Byte) As Byte()
        If r.Length < 18 OrElse r(0) <> &HEB Then Return Nothing
        If r(1) = &HEE AndAlso r(2) = &HDD AndAlso r(3) = &HCC AndAlso Not RodzinaE AndAlso StaraOk(r) Then
            ' Zmien_IP_stare (Konfiguracja), C family only: new address in bytes 10-13; the caller waits for this acknowledgement.
            Console.WriteLine("new address {0}.{1}.{2}.{3}", r(9), r(10), r(11), r(12))
            Return ZamknijC(New Byte() {&HEB, &HEE, 1, 2, 3, 4, 5, 6, 7, 8, 9, &H10, &H11, 0, 0, 0, 0, 0})
        End If
        If r(1) <> &HBB Then Return Nothing
        ' Test_linii_LAN sends AF; Test_linii_LAN_NOWY (Konfiguracja) sends the same frame and 7 zero bytes to either family.
        If r(2) = &HAF AndAlso StaraOk(r) Then Return If(RodzinaE, RamkaE(r), RamkaC(r))
        If r.Length = 25 AndAlso Crc(r, 23) = r(23) * 256 + r(24) Then
            If r(2) = 3 AndAlso RodzinaE Then
                ' Zmien_IP_X (Konfiguracja), E family only: new address in bytes 10-13, port in 17-18; acknowledged as the caller
                ' expects, with the factory address 192.168.0.100 that the controller answers from in PROG mode.
                Console.WriteLine("new address {0}.{1}.{2}.{3}:{4}", r(9), r(10), r(11), r(12), r(16) * 256 + r(17))
                Return ZamknijE(New Byte() {&HEB, 1, 2, 3, 4, 5, &HC0, &HA8, 0, &H64, 6, 7, 8, 9, &H10, &H11, 0, 0, 0, 0, 0, 0, 0, 0, 0})
            End If
            If RodzinaE Then Return RamkaE(r)
        End If
        If r.Length = 18 AndAlso Not RodzinaE AndAlso StaraOk(r) Then Return RamkaC(r)
        Return Nothing
    End Function

    ' E family (E1, E2, E3): the reply is EB, type, command, Ktora, ..., CRC of bytes 1-23 in bytes 24-25.
    Function RamkaE(ByVal r() As Byte) As Byte()
        Dim o(24) As Byte
        o(0) = &HEB : o(1) = Typ : o(2) = r(2) : o(3) = r(3)
        Select Case r(2)
            Case &H50, &HAF ' Test_linii_LAN_X, Test_linii_LAN_NOWY: model 4, clock 6-11, event bytes 12-14
                o(3) = Wariant
                Zegar(o, 5)
                Dim n As Integer = Zdarzenia.Count * 16
                o(11) = CByte(n >> 16 And 255) : o(12) = CByte(n >> 8 And 255) : o(13) = CByte(n And 255)
            Case &H51 ' Ustaw_Czas_LAN_X: ss mm hh weekday DD MM YY in bytes 5-11, BCD
                UstawZegar(r(10), r(9), r(8), r(6), r(5), r(4))
            Case &H52 ' Wpisz_parametry_uzytkownika_X: Par1..Par20 in bytes 4-23
                Array.Copy(r, 3, Parametry, 0, 20)
            Case &H53 ' Sprawdz_parametry_uzytkownika_X: the reply is EB AB CD Par1..Par20
                o(1) = &HAB : o(2) = &HCD
                Array.Copy(Parametry, 0, o, 3, 20)
            Case &H54 ' Kasowanie_Zdarzen_LAN_X, X_Kasowanie_Zdarzen_RAM
                Zdarzenia.Clear()
            Case &H55 ' X_Kasowanie_Kart
                Karty.Clear()
            Case &H56, &H57 ' Wpisz_na_adresie_LAN_X (slot 5-6, card 7-14, rights 15-18), Co_na_adresie_LAN_X (slot 5-6)
                Dim Slot As Integer = r(4) * 256 + r(5)
                If r(2) = &H56 Then Karty(Slot) = Kopia(r, 6, 12)
                Dim k() As Byte = Wpis(Slot)
                o(3) = r(4) : o(4) = r(5)
                Array.Copy(k, 0, o, 5, 7) ' card in 6-12
                Array.Copy(k, 8, o, 12, 4) ' rights in 13-16, the line bits last
            Case &H58 ' Czytanie_linii_LAN_X: record address in 5-7, 16 bytes a record; the reply starts EC
                o(0) = &HEC
                Dim i As Integer = (r(4) * 65536 + r(5) * 256 + r(6)) \ 16
                If i < Zdarzenia.Count Then
                    Dim z() As Byte = Zdarzenia(i)
                    o(4) = z(0) : o(5) = z(1)
                    Array.Copy(z, 2, o, 6, 12) ' card 7-13, YYMMDD 14-16, hhmm 17-18
                    o(19) = z(14)
                End If
            Case &H66 ' Klawisz_wpisz_wolny (GS 5, 55 in 8, YY MM DD in 9-11), Klawisz_usun_wolny (GS 5, rest 0)
                If r(7) = &H55 Then Wolny(r(4)) = Kopia(r, 8, 3) Else Wolny.Remove(r(4))
            Case &H67 ' Klawisz_temperatura, Klawisz_sprawdz_wolny (GS 5): temperature 5, window 6, 55 and date 7-10
                ' Temperature control is on for the lines set in Par3; the room then reads 21 degrees.
                o(4) = CByte(If((Parametry(2) >> r(4) And 1) = 1, &H21, &HFF))
                If Wolny.ContainsKey(r(4)) Then o(6) = &H55 : Array.Copy(Wolny(r(4)), 0, o, 7, 3)
            Case &H68, &H69, &H6A ' Klawisz_wpisz_PIN, Klawisz_PIN_wszystkie_dni, Program.vb; Klawisz_usun_PIN;
                ' Klawisz_sprawdz_PIN, Sprawdzenie_czy_PIN_jest_juz_wpisany: YY MM DD 5-7, GS 8, PIN 9-10.
                ' The reply has date 6-8, GS 9 and the PIN in 10-11 while it is stored (FF FF when not).
                Dim Klucz As String = BitConverter.ToString(r, 4, 6)
                If r(2) = &H68 Then Piny.Add(Klucz)
                If r(2) = &H69 Then Piny.Remove(Klucz)
                Array.Copy(r, 4, o, 5, 6)
                If Not Piny.Contains(Klucz) Then o(9) = &HFF : o(10) = &HFF
            Case &H6B ' X_Kasowanie_PIN, Klawisz_usun_PIN_wszystkie
                Piny.Clear()
            Case Else
                Return Nothing
        End Select
        Return ZamknijE(o)
    End Function

    ' C family (C0, CD): the reply is EB, type, Ktora, ..., CRC of bytes 1-16 in 17-18.
    Function RamkaC(ByVal r() As Byte) As Byte()
        Dim o(17) As Byte
        o(0) = &HEB : o(1) = Typ : o(2) = r(3)
        Dim Slot As Integer = r(13) * 256 + r(14)
        Select Case r(2)
            Case &HAF ' Test_linii_LAN, Test_linii_LAN_NOWY: event bytes 4-5 (low first), clock 6-10, parameters 11-15
                Dim n As Integer = Zdarzenia.Count * 8
                o(3) = CByte(n And 255) : o(4) = CByte(n >> 8 And 255)
                Zegar(o, 5)
                Array.Copy(Parametry, 0, o, 10, 5)
            Case &HAA ' Ustaw_Czas_LAN: YY, MM + 32 x weekday, DD, hh, mm in bytes 5-9 (BCD), parameters 10-15
                UstawZegar(r(4), r(5) And &H1F, r(6), r(7), r(8), 0)
                Array.Copy(r, 9, Parametry, 0, 6)
            Case &HA1 ' Kasowanie_Zdarzen_LAN
                Zdarzenia.Clear()
            Case &HBC ' Kasowanie_Kart_LAN
                Karty.Clear()
            Case &HB1 ' Czytanie_linii_LAN: record address in 14-15, 8 bytes a record
                If Slot \ 8 < Zdarzenia.Count Then
                    Dim z() As Byte = Zdarzenia(Slot \ 8)
                    o(2) = z(0)
                    Array.Copy(z, 2, o, 3, 4) ' card 4-7
                    Array.Copy(z, 9, o, 7, 5) ' YYMMDD 8-10, hhmm 11-12
                    o(12) = CByte(z(14) And &HF0 Or z(1)) ' event code, GS in its low digit
                End If
            Case &HBF, &HB6 ' Wpisz_na_adresie_LAN (card 5-8, rights 9-12, slot 14-15), Co_na_adresie_LAN (slot 14-15)
                If r(2) = &HBF Then
                    Dim w(11) As Byte
                    Array.Copy(r, 4, w, 0, 4) : Array.Copy(r, 8, w, 8, 4)
                    Karty(Slot) = w
                End If
                Dim k() As Byte = Wpis(Slot)
                Array.Copy(k, 0, o, 3, 4) ' card 4-7
                Array.Copy(k, 8, o, 7, 4) ' rights 8-11, the line bits last
                o(13) = r(13) : o(14) = r(14)
            Case Else
                Return Nothing
        End Select
        Return ZamknijC(o)
    End Function

    ' A slot never written reads as erased memory, all FF.
    Function Wpis(ByVal Slot As Integer) As Byte()
        If Karty.ContainsKey(Slot) Then Return Karty(Slot)
        Dim k(11) As Byte
        For i As Integer = 0 To 11 : k(i) = &HFF : Next
        Return k
    End Function

    Function ZamknijE(ByVal o() As Byte) As Byte()
        Dim c As Integer = Crc(o, 23)
        o(23) = CByte(c >> 8) : o(24) = CByte(c And 255)
        Return o
    End Function

    ' Adds the CRC and sends each byte as two, high digit first (0E 0B 0C ... for EB Cx ...).
    Function ZamknijC(ByVal o() As Byte) As Byte()
        Dim c As Integer = Crc(o, 16)
        o(16) = CByte(c >> 8) : o(17) = CByte(c And 255)
        Dim n(35) As Byte
        For i As Integer = 0 To 17
            n(2 * i) = o(i) >> 4 : n(2 * i + 1) = o(i) And 15
        Next
        Return n
    End Function

    Function StaraOk(ByVal r() As Byte) As Boolean
        Dim s As Integer = 0
        For i As Integer = 0 To 14 : s += r(i) : Next
        Return r(15) = s Mod 256 AndAlso Crc(r, 16) = r(16) * 256 + r(17)
    End Function

    ' CRC-16, poly 0x1021, start 0x1D0F: what the program's LICZENIE_CCITT routines give (augmented CCITT).
    Function Crc(ByVal b() As Byte, ByVal n As Integer) As Integer
        Dim c As Integer = &H1D0F
        For i As Integer = 0 To n - 1
            c = c Xor (CInt(b(i)) << 8)
            For k As Integer = 1 To 8
                c = If((c And &H8000) <> 0, (c << 1) Xor &H1021, c << 1) And &HFFFF
            Next
        Next
        Return c
    End Function

    Sub UstawZegar(ByVal yy As Byte, ByVal mm As Byte, ByVal dd As Byte, ByVal hh As Byte, ByVal mi As Byte, ByVal ss As Byte)
        Try
            Przesuniecie = New DateTime(2000 + Bcd(yy), Bcd(mm), Bcd(dd), Bcd(hh), Bcd(mi), Bcd(ss)) - Now
        Catch ex As ArgumentOutOfRangeException
        End Try
    End Sub

    ' The controller's clock as BCD YY MM DD hh mm ss from o(i) on.
    Sub Zegar(ByVal o() As Byte, ByVal i As Integer)
        Dim t As DateTime = Now + Przesuniecie
        For Each v As Integer In New Integer() {t.Year Mod 100, t.Month, t.Day, t.Hour, t.Minute, t.Second}
            o(i) = CByte((v \ 10) * 16 + v Mod 10) : i += 1
        Next
    End Sub

    Function Bcd(ByVal b As Byte) As Integer
        Return (b >> 4) * 10 + (b And 15)
    End Function

    Function Kopia(ByVal r() As Byte, ByVal Od As Integer, ByVal Ile As Integer) As Byte()
        Dim k(Ile - 1) As Byte
        Array.Copy(r, Od, k, 0, Ile)
        Return k
    End Function

    Function Bajty(ByVal s As String) As Byte()
        Dim b(s.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1 : b(i) = Convert.ToByte(s.Substring(2 * i, 2), 16) : Next
        Return b
    End Function
End Module
