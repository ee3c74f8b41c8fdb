' Asks one unit for its 18 readings by sending an 18-byte UDP frame to AdresBR port 1007, then
' polling the shared Przyszlo_LAN string while a Receivedata thread runs in the background. The
' request carries Ktora and the unit address AdrHI/AdrLO, and closes with a byte sum and the
' CRC_H/CRC_L pair set by LICZENIE_CCITT. A reply that starts with bytes 0E 0B 0C is split into
' Od1 to Od18. Its last two values must match the CRC_H/CRC_L recomputed by LICZENIE_CCITT_HEX, or
' the request is repeated.
Option Explicit On
Imports System.Net
Imports System.Net.Sockets
Imports System.Data.OleDb
Imports System.Threading
Imports System.Text
Imports System.IO.Ports

Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

#Region "Deklaracje"


#End Region

#Region "CO NA ADRESIE LAN"

    Private Sub Co_na_adresie_LAN()
        ' Errors are passed over line by line, so callers learn the outcome only through
        ' Blad_Odczytu_Danych and the Od fields.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        ' Declared above the retry label so the count survives each GoTo 1.
        Dim Licznik As Integer = "0"
1:
        ' Each attempt clears all readings and the reply buffer, so values left from an earlier
        ' try cannot pass the checks.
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

        S1 = &HEB  '  235
        S2 = &HBB  '  187
        S3 = &HB6  '  182
        S4 = Ktora
        S5 = 0  '  na razie zero
        S6 = 0  '  na razie zero
        S7 = 0  '  na razie zero
        S8 = 0  '  na razie zero
        S9 = 0  '  na razie zero
        S10 = 0  '  na razie zero
        S11 = 0  '  na razie zero
        S12 = 0  '  na razie zero
        S13 = 0  '  na razie zero
        S14 = AdrHI
        S15 = AdrLO
        ' Low byte of the sum of bytes 1 to 15. With Ktora 1, AdrHI 0 and AdrLO 5 the sum is 610,
        ' giving 98.
        S16 = (S1 + S2 + S3 + S4 + S5 + S6 + S7 + S8 + S9 + S10 + S11 + S12 + S13 + S14 + S15) Mod 256 ' CRC
        ' Must run before Ramka is built, since the frame ends with CRC_H and CRC_L.
        LICZENIE_CCITT()
        'TU MA BYC POLACZENIE Z TWOJA JEDNOSTKA W BAZIE - RECEPCJA ROBI TO PRZEZ BAZE !!!!!!

        Dim Ramka As String
        Ramka = Chr(S1) & Chr(S2) & Chr(S3) & Chr(S4) & Chr(S5) & Chr(S6) & Chr(S7) & Chr(S8) & Chr(S9) & Chr(S10) & Chr(S11) & Chr(S12) & Chr(S13) & Chr(S14) & Chr(S15) & Chr(S16) & Chr(CRC_H) & Chr(CRC_L)

        Dim Dane As Byte()

        Dim RemoteIpEndPoint As New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        ' A new background thread is started on every attempt, before the send, so it is already
        ' running when a reply can arrive.
        Dim nowywatek As New System.Threading.Thread(AddressOf Receivedata)
        nowywatek.IsBackground = True         'dla wątku w tle
        nowywatek.Start()

        Dane = System.Text.Encoding.Default.GetBytes(Ramka)

        client.Send(Dane, Dane.Length, RemoteIpEndPoint)

        Dim iDana As Integer = "0"

        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, so adding 86401 and taking mod 86400 gives elapsed
        ' time plus one. The wait therefore ends after about one second: start 100 and now 101
        ' give 2. Across midnight, start 86399.5 and now 0.5 also give 2.
        Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 2
            Application.DoEvents()
            ' Waits until 36 characters are available from offset iDana. iDana only advances after
            ' a full window fails the marker test.
            If Len(Przyszlo_LAN) > 35 + iDana Then
                ' Hex drops leading zeros and never returns an empty string, so the three parts
                ' can only join to "EBC" when the bytes are 0E, 0B and 0C.
                If Hex(Asc(Mid(Przyszlo_LAN, iDana + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 2, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 3, 1))) = "EBC" Then
                    ' Each reply byte carries one hex digit (00 to 0F), so two unpadded Hex digits
                    ' make one value: bytes 01 0A give "1A" before Hex_Dec.
                    Od1A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 1, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 2, 1))))
                    Od2A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 3, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 4, 1))))
                    Od3A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 5, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 6, 1))))
                    Od4A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 7, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 8, 1))))
                    Od5A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 9, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 10, 1))))
                    Od6A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 11, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 12, 1))))
                    Od7A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 13, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 14, 1))))
                    Od8A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 15, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 16, 1))))
                    Od9A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 17, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 18, 1))))
                    Od10A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 19, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 20, 1))))
                    Od11A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 21, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 22, 1))))
                    Od12A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 23, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 24, 1))))
                    Od13A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 25, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 26, 1))))
                    Od14A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 27, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 28, 1))))
                    Od15A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 29, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 30, 1))))
                    Od16A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 31, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 32, 1))))
                    Od17A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 33, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 34, 1))))
                    Od18A = (Hex(Asc(Mid(Przyszlo_LAN, iDana + 35, 1))) & Hex(Asc(Mid(Przyszlo_LAN, iDana + 36, 1))))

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
                    Exit Do
                End If
                iDana = iDana + 1
            End If
        Loop


        ' Recomputes CRC_H and CRC_L for comparison with the received Od17 and Od18.
        LICZENIE_CCITT_HEX() 'liczenie sumy kontrolnej
        If Od17 = CRC_H And Od18 = CRC_L Then
            Licznik = "0"
            Exit Sub
        Else
            ' Failures at counts 0, 1 and 2 retry, and the fourth sets the error flag, so at most
            ' four frames are sent.
            If Licznik >= 3 Then
                Blad_Odczytu_Danych = "tak"
                Exit Sub
            Else
                Licznik = Licznik + 1
                ' With about one second of waiting per attempt, a read that keeps failing lasts
                ' roughly five and a half seconds.
                Sleep(500)
                GoTo 1
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
