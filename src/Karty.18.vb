' Runs a LAN link test against the device at AdresBR. It builds an 18-byte request frame, sends it
' over UDP port 1007, and starts a background Receivedata thread before sending. It then polls the
' shared text Przyszlo_LAN for a reply. The reply's 18 character pairs are decoded into the Od
' fields, and the last two are compared with CRC_H and CRC_L. On a timeout or mismatch it reopens
' the socket and retries up to ten times, showing progress on Tasma, then reports failure through
' Blad_Odczytu_Danych.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing.Printing

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


#Region "TEST_LAN"

    Private Sub Test_linii_LAN()

        ' Every runtime error is skipped and execution goes on at the next statement, so a failure
        ' shows up only as a missing or mismatched reply.
        On Error Resume Next

        Dim sendbytes As Byte()

        Client.Close()
        ' The socket is rebound to local port 1007 so each test starts on a fresh client. The same
        ' port is used as the remote port below.
        Client = New System.Net.Sockets.UdpClient(1007)


        Dim EnDatagram As String
        Dim Ile As Integer
        Dim NumerRamki As Integer

        Dim remoteEndPoint As System.Net.IPEndPoint
        Dim rec As System.Threading.Thread

        Dim Pozycja As Integer
        Ile = "0"
        Blad_Odczytu_Danych = "nie"
BLAD_DANYCH:

        ' A maximum of 11 leaves room for the retry counts 1 to 10 that are written to Value
        ' below.
        Tasma.Maximum = 11
        Tasma.Value = "0"

BLAD_DANYCH_PONOWNY_ODCZYT:

        ' These are cleared on every attempt so values left from an earlier reply cannot pass the
        ' CRC comparison after a timeout.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0

        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""

        S1 = 235 '0 XEB 235
        S2 = 187 '1 XBB 187
        S3 = 175 '2 XAF 175
        S4 = Ktora '3z 0do 255
        S5 = 0  ' 4
        S6 = 0  '5
        S7 = 0  '6
        S8 = 0  ' 7
        S9 = 0  '8
        S10 = 0     '9
        S11 = 0  ' 10
        S12 = 0  '11
        S13 = 0   '12
        S14 = 0     '13
        S15 = 0     '14
        ' Additive checksum of the first fifteen bytes. For example, with Ktora = 5: 235+187+175+5
        ' = 602, and 602 Mod 256 = 90.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256 ' 15

        ' Sets CRC_H and CRC_L, which become the last two frame bytes.
        LICZENIE_CCITT()

        Przyszlo_LAN = ""

        EnDatagram = Chr(S1) + Chr(S2) + Chr(S3) + Chr(S4) + Chr(S5) + Chr(S6) + Chr(S7) + Chr(S8) + Chr(S9) + Chr(S10) + Chr(S11) + Chr(S12) + Chr(S13) + Chr(S14) + Chr(S15) + Chr(S16) + Chr(CRC_H) + Chr(CRC_L)
        remoteEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), 1007)
        ' A new receiver thread is started on every attempt, before the send, and is aborted at
        ' Dalej7.
        rec = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Receivedata))
        rec.IsBackground = True
        rec.Start()
        sendbytes = System.Text.Encoding.Default.GetBytes(EnDatagram)
        Client.Send(sendbytes, sendbytes.Length, remoteEndPoint)
        Pozycja = "0"
        CzasStart = DateAndTime.Timer
LABKARTY:

        ' Timer counts seconds since midnight, and adding 86401 before Mod 86400 survives the
        ' wrap: start 86399 and now 1 gives 3. The expression already reads 1 at the start, so the
        ' wait ends after about two elapsed seconds.
        If (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3 Then GoTo Koniec_czekania
        Application.DoEvents()
        ' Waits until more than 35 characters follow Pozycja, enough for the 36 read below.
        If Len(Przyszlo_LAN) > Pozycja + 35 Then
            ' Compares the joined hex text of three consecutive characters with "EBC". Any other
            ' position slides the scan one character forward.
            If Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 3, 1))) = "EBC" Then
                ' Each Od text field joins the hex text of two consecutive characters, and Hex_Dec
                ' below turns it into a number.
                Od1A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 2, 1)))
                Od2A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 4, 1)))
                Od3A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 6, 1)))
                Od4A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 8, 1)))
                Od5A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 10, 1)))
                Od6A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 12, 1)))
                Od7A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 14, 1)))
                Od8A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 16, 1)))
                Od9A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 18, 1)))
                Od10A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 20, 1)))
                Od11A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 22, 1)))
                Od12A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 24, 1)))
                Od13A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 26, 1)))
                Od14A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 28, 1)))
                Od15A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 30, 1)))
                Od16A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 32, 1)))
                Od17A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 34, 1)))
                Od18A = Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Pozycja + 36, 1)))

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
                ' Runs before the comparison below, which reads CRC_H and CRC_L.
                LICZENIE_CCITT_HEX()
                GoTo Dalej7
            Else
                Pozycja = Pozycja + 1
                GoTo LABKARTY
            End If
        End If
        GoTo labkarty
Koniec_czekania:
Dalej7:
        rec.Abort()
        ' Success needs the last two decoded values to equal CRC_H and CRC_L.
        If Od17 = CRC_H And Od18 = CRC_L Then GoTo Dalej9
        ' After ten failed retries the failure flag is set and a freshly bound socket is left in
        ' Client.
        If Ile >= 10 Then

            Blad_Odczytu_Danych = "tak"
            Client.Close()
            Client = New System.Net.Sockets.UdpClient(1007)
            Exit Sub
        End If

        Client.Close()
        ' Pauses one second before the socket is reopened and the frame is sent again.
        Sleep(1000)
        Client = New System.Net.Sockets.UdpClient(1007)
        Ile = Ile + 1
        Tasma.Value = Ile

        GoTo BLAD_DANYCH_PONOWNY_ODCZYT

Dalej9:
        Ile = "0"
DALEJ666:
        ' Resets the progress bar after a successful check.
        Tasma.Value = 0
        Exit Sub
    End Sub


#End Region


End Class
End Namespace
