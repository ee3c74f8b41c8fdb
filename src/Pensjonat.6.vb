' Sets the clock of each controller listed in Tabela_Depozytory over UDP.
' Ustawienie_czasu_we_wszystkich_kontrolerach passes each row's line, address and port to
' Ustaw_Czas_LAN_X through the shared fields Ktora, AdresBR and PortBR, so these must be set
' before that call. Ustaw_Czas_LAN_X sends a 25-byte frame ending in a CRC, then waits briefly for
' Przyszlo_LAN to fill while Receivedata runs on a background thread.
Imports System
Imports ADODB
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports System.Text
Imports System.Runtime
Namespace Hotel
Partial Public Class Pensjonat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With On Error Resume Next a failing step is skipped, so a bad address or a failed send still
    ''' ends in the full wait, leaving Od1A to Od25A at the empty values set below.
    ''' </summary>
    Private Sub Ustaw_Czas_LAN_X()
        On Error Resume Next

        Client.Close()
        Client = New UdpClient(CInt(PortBR))

        ' Clearing the reply fields first keeps a previous controller's answer from showing when
        ' no valid reply arrives.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0
        Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0
        Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0
        Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = ""
        Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = ""
        Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = ""
        Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""

        Dim KR As Thread
        Dim Data As Date
        Data = Now

        Dim send_buffer As [Byte]()
        Dim Wysylam As Net.IPEndPoint
        Dim A0, A1, A2, A3, A4, A5, A6, A7, A8, A9, A10, A11, A12, A13, A14 As String
        A0 = "EB" 'EB             '0
        A1 = "BB" 'BB KOM         '1
        A2 = "51" 'Ustaw_Czas     '2
        A3 = Dec_Hex(Ktora)  'A   '3  x
        '   Ustaw czas 
        A4 = Mid(Data.Second + 100, 2, 2) 'sekunda    '4
        A5 = Mid(Data.Minute + 100, 2, 2) 'minuta     '5
        A6 = Mid(Data.Hour + 100, 2, 2)   'godzina    '6
        A7 = Mid(Data.DayOfWeek + 100, 2, 2) 'dzien_t '7
        A8 = Mid(Data.Day + 100, 2, 2)       'dzien_M '8
        A9 = Mid(Data.Month + 100, 2, 2)     'miesiac '9
        ' A four-digit year keeps only its last two digits.
        A10 = Mid(Data.Year, 3, 2)            'rok '10
        A11 = "00"        'żeby liczby parzyste '11
        A12 = "00"        'żeby liczby parzyste '12
        A13 = "00"        'żeby liczby parzyste '13
        A14 = "00"        'żeby liczby parzyste '14

        Dim Bajt15, Bajt16, Bajt17, Bajt18, Bajt19, Bajt20, Bajt21, Bajt22, Bajt23, Bajt24 As String

        Bajt15 = "00" : Bajt16 = "00" : Bajt17 = "00" : Bajt18 = "00" : Bajt19 = "00"
        Bajt20 = "00" : Bajt21 = "00" : Bajt22 = "00" : Bajt23 = "00" : Bajt24 = "00"

        ' The checksum covers all 25 positions while Bajt23 and Bajt24 are still 00. Only
        ' afterwards are those two replaced by CRC_H and CRC_L, so this order must be kept.
        LiczbaCCITTdoPoliczenia = A0 & A1 & A2 & A3 & A4 & A5 & A6 & A7 & A8 &
                                  A9 & A10 & A11 & A12 & A13 & A14 & Bajt15 & Bajt16 & Bajt17 & Bajt18 & Bajt19 & Bajt20 & Bajt21 & Bajt22 & Bajt23 & Bajt24

        LICZENIE_CCITT_ZALVANIX()

        Bajt23 = Dec_Hex(CRC_H)
        Bajt24 = Dec_Hex(CRC_L)
        ' wysłanie buforem
        Refresh()
        '(Przesuwamy kod wysyłki, abu nie robił się przeskok w szybkim cyklu
        Dim s As String
        s = Chr(Hex_Dec(A0)) & Chr(Hex_Dec(A1)) & Chr(Hex_Dec(A2)) & Chr(Hex_Dec(A3)) & Chr(Hex_Dec(A4)) & Chr(Hex_Dec(A5)) & Chr(Hex_Dec(A6)) & Chr(Hex_Dec(A7)) & Chr(Hex_Dec(A8)) &
            Chr(Hex_Dec(A9)) & Chr(Hex_Dec(A10)) & Chr(Hex_Dec(A11)) & Chr(Hex_Dec(A12)) & Chr(Hex_Dec(A13)) & Chr(Hex_Dec(A14)) & Chr(Hex_Dec(Bajt15)) & Chr(Hex_Dec(Bajt16)) & Chr(Hex_Dec(Bajt17)) &
            Chr(Hex_Dec(Bajt18)) & Chr(Hex_Dec(Bajt19)) & Chr(Hex_Dec(Bajt20)) & Chr(Hex_Dec(Bajt21)) & Chr(Hex_Dec(Bajt22)) & Chr(Hex_Dec(Bajt23)) & Chr(Hex_Dec(Bajt24))



        ' Cleared before the receiver starts and the frame goes out, so the wait loop reacts only
        ' to text that arrives after this request.
        Przyszlo_LAN = ""

        Wysylam = New Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        KR = New Thread(AddressOf Receivedata)
        KR.IsBackground = True
        KR.Start()
        send_buffer = System.Text.Encoding.Default.GetBytes(s)

        Client.Send(send_buffer, send_buffer.Length, Wysylam)

        'Czekamy na nadejscie potwierdzenia

        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, and the Mod 86400 wrap lets the wait cross
        ' midnight. The extra 1 in 86401 turns an elapsed time e into e+1, so the loop ends after
        ' about 2 seconds. For example, a start of 86399.5 and a current time of 0.5 give 2, which
        ' is still below 3, so the loop keeps waiting.
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            System.Windows.Forms.Application.DoEvents()
            ' A reply counts only once it holds at least 25 characters and starts with the EB
            ' byte. Anything else keeps the loop waiting until the timeout.
            If Len(Przyszlo_LAN) > 24 Then
                'Przyszło prawidłowe...zidentyfikujmy bajt pierwszy.
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                    Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                    Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                    Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                    Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                    Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))
                    Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                    Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                    Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                    Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                    Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                    Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))
                    Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                    Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                    Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                    Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                    Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                    Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                    Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                    Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))
                    Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                    Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                    Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                    Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                    Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                    Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))
                    Exit Do
                End If
            End If
        Loop

    End Sub
    ''' <summary>
    ''' Walks the rows in order, and each call can block for about 2 seconds, so N rows can hold the
    ''' form for about 2N seconds. After the loop the shared fields keep the last row's values; with
    ''' no rows they stay empty.
    ''' </summary>
    Private Sub Ustawienie_czasu_we_wszystkich_kontrolerach()
        On Error Resume Next

        Ktora = ""
        AdresBR = ""
        PortBR = ""


        Dim Index As Integer
        For Index = 0 To Tabela_Depozytory.Rows.Count - 1
            Ktora = Tabela_Depozytory.Rows(Index).Cells("Linia").Value
            AdresBR = Tabela_Depozytory.Rows(Index).Cells("IPadres").Value
            PortBR = Tabela_Depozytory.Rows(Index).Cells("IPport").Value
            Ustaw_Czas_LAN_X()
        Next
    End Sub
    ''' <summary>
    ''' Shows the line, address and port now held in the shared fields, which after a full pass are
    ''' the last row's.
    ''' </summary>
    Private Sub Klawisz_sprawdz_IP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_sprawdz_IP.Click
        On Error Resume Next
        MsgBox(Ktora & "   " & AdresBR & "   " & PortBR)

    End Sub

End Class
End Namespace
