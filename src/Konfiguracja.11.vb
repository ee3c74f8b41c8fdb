' Sends an 18-byte request frame over UDP to AdresBR on port 1007, then reads the reply from
' Przyszlo_LAN. If no valid reply arrives, it repeats the exchange up to three more times. The
' frame carries the function number Ktora, a byte sum and the CRC_H and CRC_L bytes left by
' LICZENIE_CCITT. While a background Receivedata thread runs, the wait loop looks for a header in
' Przyszlo_LAN and turns 36 characters into eighteen values, Od1 to Od18. Results go out through
' shared fields: after the last failed attempt Blad_Odczytu_Danych becomes "tak", and the Tasma
' bar shows the attempt count.
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Net.Sockets
Imports System.Net

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Test_linii_LAN()
        ' Any runtime error moves on to the next line, so a failed close, parse or send does not
        ' stop the method.
        On Error Resume Next
        Client.Close()
        Dim i As Integer

        Client = New UdpClient(1007)
        Blad_Odczytu_Danych = "nie"
        Dim data As [Byte]()
        i = "0"

        ' i counts retries, and this maximum of 3 matches the three retries allowed at the end.
        Tasma.Maximum = 3
        Tasma.Value = "0"


' Every retry comes back here, clearing the decoded values and the received text before the frame
' is built and sent again.
TaPetla:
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
        S3 = 175
        S4 = Ktora 'numerfunkcji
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
        ' Byte sum of the fifteen frame bytes; with Ktora = 1 it is (235 + 187 + 175 + 1) Mod 256
        ' = 598 Mod 256 = 86.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256
        LICZENIE_CCITT()
        Dim StrNA As String
        StrNA = ""
        ' Frame layout: three fixed header bytes, the function number, eleven zero bytes, the sum
        ' byte, then CRC_H and CRC_L.
        StrNA = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)


        Dim ep As New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        Dim rthread As System.Threading.Thread
        Przyszlo_LAN = ""
        ' The receiver thread starts before the send and is aborted at Gdzie once the scan ends.
        rthread = New System.Threading.Thread(AddressOf Receivedata)
        rthread.IsBackground = True
        rthread.Start()

        data = System.Text.Encoding.Default.GetBytes(StrNA)
        Client.Send(data, data.Length, ep)
        Dim tablica As Integer

        tablica = "0"
        'Spradzamy czy w buforze jest wiadomosc komunikat 'ACK'
        ' CzasStart is an Integer, so Timer is rounded and the wait is not exactly two seconds.
        CzasStart = DateAndTime.Timer
        ' The loop runs while elapsed seconds plus one stays below 3. The Mod handles the midnight
        ' reset of Timer: a start at 86399 and a reading of 0 give (0 - 86399 + 86401) Mod 86400 =
        ' 2.
        While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            Application.DoEvents()

            ' Checking waits until 36 characters from offset tablica are present, as the eighteen
            ' two-character values need.
            If Len(Przyszlo_LAN) > (35 + tablica) Then
                ' The three characters at the current offset are turned into hex text and compared
                ' with "EBC". If they do not match, the offset moves on by one, so the header may
                ' sit anywhere in the received text.
                If (Hex(Asc(Mid(Przyszlo_LAN, tablica + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 3, 1)))) = "EBC" Then

                    ' Each value is the hex text of two consecutive characters, turned into a
                    ' number by Hex_Dec below; Od17 and Od18 come from characters 35 and 36.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, tablica + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, tablica + 36, 1)))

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
                    ' The check at Gdzie compares Od17 and Od18 with CRC_H and CRC_L as they stand
                    ' after this call.
                    LICZENIE_CCITT_HEX()
                    GoTo Gdzie
                End If

                tablica = tablica + 1
            End If
        End While

Gdzie:
        ' Reached both on a matched header and when the wait runs out; after a timeout Od1 to Od18
        ' keep the zeros set at TaPetla.
        rthread.Abort()
        If ((Od17 = CRC_H) And (Od18 = CRC_L)) Then
            i = "0"
        Else
            ' Each retry closes the client, pauses one second and binds a fresh client on port
            ' 1007, so at most four frames are sent.
            If i < 3 Then
                i = i + 1
                Client.Close()
                System.Threading.Thread.Sleep(1000)
                Client = New UdpClient(1007)
                Tasma.Value = i
                GoTo TaPetla
            Else

                ' The read is marked as failed, the client is reopened on port 1007 before
                ' leaving, and Tasma is not reset on this path.
                Blad_Odczytu_Danych = "tak"


                Client.Close()

                Client = New UdpClient(1007)

                Exit Sub
            End If
        End If
        ' Only a reply whose last two values match the CRC bytes reaches this reset.
        Tasma.Value = 0
    End Sub
End Class
End Namespace
