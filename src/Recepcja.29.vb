' Sends one 18-byte command frame over UDP to the device at AdresBR on port 1007, then waits for a
' 36-character reply and retries when no reply passes the CRC comparison. The frame holds three
' fixed header bytes, Ktora, zero padding, a sum byte and a CRC pair from LICZENIE_CCITT. A
' background thread running Receivedata starts before each send, and the wait loop polls
' Przyszlo_LAN, which is cleared first. Tasma shows the retry count, and Blad_Odczytu_Danych
' reports the result to the caller.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System
Imports Microsoft.Win32
Imports System.IO.Ports


Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

#Region "ZMIENNE"

#End Region


#Region "KASOWANIE ZDARZEN LAN"

    ''' <summary>
    ''' Callers check Blad_Odczytu_Danych afterwards: it stays "nie" on success and becomes "tak"
    ''' once the fourth attempt fails.
    ''' </summary>
    Private Sub Kasowanie_Zdarzen_LAN()

        ' Any runtime error skips to the next statement, so a failing send or parse still falls
        ' through to the wait loop and the CRC comparison.
        On Error Resume Next

        Dim MyMessageBuffer() As Byte
        Dim Licznik As Integer = "0"

        Blad_Odczytu_Danych = "nie"

        Tasma.Maximum = 11
        Tasma.Value = "0"

' Retry target; every reply field is zeroed here so values from an earlier attempt cannot be
' compared against the CRC.
ponow:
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
        S3 = 161

        ' Ktora is the only byte of the request that varies between calls.
        S4 = Ktora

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

        ' Example: with Ktora = 1 the sum is 235+187+161+1 = 584, and 584 Mod 256 = 72.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256

        ' Sets CRC_H and CRC_L, which become the last two bytes of the frame.
        LICZENIE_CCITT()

        Przyszlo_LAN = ""

        Dim MySendString As String = "" & Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L) & ""

        Dim MyIpEndPoint As New IPEndPoint(IPAddress.Parse(AdresBR), 1007)

        ' The receiver is started before the send, so a fast reply is not missed.
        Dim MyReceivingThread As New System.Threading.Thread(AddressOf Receivedata)

        MyReceivingThread.IsBackground = True
        MyReceivingThread.Start()

        MyMessageBuffer = System.Text.Encoding.Default.GetBytes(MySendString) ' prepare a String to send

        Client.Send(MyMessageBuffer, MyMessageBuffer.Length, MyIpEndPoint)

        Dim Wejscie_do_ramki As Integer = "0"

        CzasStart = DateAndTime.Timer

        ' Timer counts seconds since midnight, and the Mod 86400 handles the wrap. The +86401 adds
        ' one second, so with a start of 100 the loop ends at 102 (86403 Mod 86400 = 3), which is
        ' about two seconds of real waiting.
        Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3
            Application.DoEvents()

            ' At least 36 characters must exist past the current offset before a frame is read
            ' from it.
            If Len(Przyszlo_LAN) > 35 + Wejscie_do_ramki Then

                ' A frame is accepted when the hex text of three consecutive characters, joined
                ' together, equals "EBC".
                If Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 3, 1))) = "EBC" Then

                    ' Each of the 18 fields joins the hex text of two consecutive characters,
                    ' covering 36 characters in all.
                    Od1A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 2, 1)))
                    Od2A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 4, 1)))
                    Od3A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 6, 1)))
                    Od4A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 8, 1)))
                    Od5A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 10, 1)))
                    Od6A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 12, 1)))
                    Od7A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 14, 1)))
                    Od8A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 16, 1)))
                    Od9A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 18, 1)))
                    Od10A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 20, 1)))
                    Od11A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 22, 1)))
                    Od12A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 24, 1)))
                    Od13A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 26, 1)))
                    Od14A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 28, 1)))
                    Od15A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 30, 1)))
                    Od16A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 32, 1)))
                    Od17A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 34, 1)))
                    Od18A = Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, Wejscie_do_ramki + 36, 1)))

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

                    ' Afterwards the received Od17 and Od18 are compared with CRC_H and CRC_L
                    ' below.
                    LICZENIE_CCITT_HEX()

                    GoTo jest

                End If
                ' With no match at this offset, the search slides forward one character.
                Wejscie_do_ramki = Wejscie_do_ramki + 1
            End If
        Loop
jest:

        ' Ends the receiver for this attempt; the next attempt starts its own thread.
        MyReceivingThread.Abort()

        If Od17 = CRC_H And Od18 = CRC_L Then
            Licznik = "0"
        Else

            ' Licznik counts failed attempts: failures at 0, 1 and 2 retry, and the fourth failure
            ' gives up.
            If Licznik >= 3 Then
                Blad_Odczytu_Danych = "tak"

                Client.Close()
                Client = New UdpClient(1007)

                Exit Sub
            End If

            ' The socket is closed and rebound to port 1007 after a one-second pause, giving the
            ' next attempt a fresh client.
            Client.Close()

            Sleep(1000)

            Client = New UdpClient(1007)

            Licznik = Licznik + 1

            Tasma.Value = Licznik
            GoTo ponow
        End If
        ' On success the progress bar goes back to empty.
        Tasma.Value = 0

    End Sub

#End Region

End Class
End Namespace
