' Sends a 25-byte UDP request to AdresBR and PortBR, then waits for a 25-byte reply whose CCITT
' checksum matches, retrying if it does not. Request bytes are held as hex strings, so one
' concatenation feeds both the checksum routine and the byte conversion. For each attempt a
' background thread running Receivedata is started, and the wait loop polls the shared
' Przyszlo_LAN string. On success the reply is left in Od1..Od25 and Od1A..Od25A. Once all retries
' fail, Blad_Odczytu_Danych becomes "tak".
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System
Imports ADODB
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO.File
Imports System.Environment
Imports System.Net
Imports System.Net.Dns
Imports System.Drawing.Printing.PaperKind
Imports System.Net.Sockets
Imports System.Threading
Namespace Hotel
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form


    Private Sub Co_na_adresie_LAN_X()
        ' Any runtime error resumes at the next statement, so closing a Client that was never
        ' opened does not stop the routine.
        On Error Resume Next
        ' Prefixing "a" makes the test true both for an empty string and for Nothing.
        If "a" & AdresBR = "a" Then MsgBox("nie został określony adres IP", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        If "a" & PortBR = "a" Then MsgBox("nie został określony port", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        Client.Close()
        ' The client is bound locally to PortBR, so the same port number is used to send and to
        ' listen.
        Client = New UdpClient(CInt(PortBR))
        ' Only the retry-exhaustion path below changes this to "tak".
        Blad_Odczytu_Danych = "nie"
        Dim Tablica() As Byte
        Dim RozkazLAN1 As String
        Dim RozkazLAN2 As String
        Dim RozkazLAN21 As String
        Dim RozkazLAN22 As String
        Dim RozkazLAN3 As String
        Dim RozkazLAN As String
        Dim Pushka As Threading.Thread
        Dim Adres As IPEndPoint
        Dim Ile_Petli As Integer
        ' Four retries after the first attempt give five sends in total, and the bar's maximum
        ' matches the retry count.
        Ile_Petli = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
anotheronePMGO:
        ' Reply fields are cleared on each attempt, so a timed-out attempt cannot reuse bytes from
        ' an earlier one.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0
        Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0 : Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = ""
        Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = "" : Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""

        ' Layout is three fixed header bytes, then Ktora, AdrHI and AdrLO, then zero padding, with
        ' RozkazLAN27 and RozkazLAN28 reserved for the checksum, 25 bytes in all.
        RozkazLAN1 = "EB"
        RozkazLAN2 = "BB"
        RozkazLAN21 = "57"
        RozkazLAN22 = Dec_Hex(Ktora)
        RozkazLAN3 = Dec_Hex(AdrHI)
        Dim RozkazLAN4 As String = Dec_Hex(AdrLO)
        Dim RozkazLAN5 As String = "00"
        Dim RozkazLAN7 As String = "00"
        Dim RozkazLAN8 As String = "00"
        Dim RozkazLAN9 As String = "00"
        Dim RozkazLAN10 As String = "00"
        Dim RozkazLAN11 As String = "00"
        Dim RozkazLAN12 As String = "00"
        Dim RozkazLAN13 As String = "00"
        Dim RozkazLAN14 As String = "00"
        Dim RozkazLAN15 As String = "00"
        Dim RozkazLAN16 As String = "00"
        Dim RozkazLAN17 As String = "00"
        Dim RozkazLAN18 As String = "00"
        Dim RozkazLAN19 As String = "00"
        Dim RozkazLAN20 As String = "00"
        Dim RozkazLAN23 As String = "00"
        Dim RozkazLAN24 As String = "00"
        Dim RozkazLAN27 As String = "00"
        Dim RozkazLAN28 As String = "00"

        ' The checksum covers every byte with the checksum bytes still "00", and its result is
        ' read back from CRC_H and CRC_L.
        LiczbaCCITTdoPoliczenia = RozkazLAN1 + RozkazLAN2 + RozkazLAN21 + RozkazLAN22 + RozkazLAN3 + RozkazLAN4 + RozkazLAN5 + RozkazLAN7 + RozkazLAN8 + RozkazLAN9 + RozkazLAN10 + RozkazLAN11 + RozkazLAN12 + RozkazLAN13 + RozkazLAN14 + RozkazLAN15 + RozkazLAN16 + RozkazLAN17 + RozkazLAN18 + RozkazLAN19 + RozkazLAN20 + RozkazLAN23 + RozkazLAN24 + RozkazLAN27 + RozkazLAN28
        LICZENIE_CCITT_ZALVANIX()

        RozkazLAN27 = Dec_Hex(CRC_H)
        RozkazLAN28 = Dec_Hex(CRC_L)
        Refresh()
        Tasma.Value = 2

        ' Each hex value becomes one character, and the string is turned into bytes with
        ' Encoding.Default below.
        RozkazLAN = Chr(Hex_Dec(RozkazLAN1)) + Chr(Hex_Dec(RozkazLAN2)) + Chr(Hex_Dec(RozkazLAN21)) + Chr(Hex_Dec(RozkazLAN22)) + Chr(Hex_Dec(RozkazLAN3)) + Chr(Hex_Dec(RozkazLAN4)) + Chr(Hex_Dec(RozkazLAN5)) + Chr(Hex_Dec(RozkazLAN7)) + Chr(Hex_Dec(RozkazLAN8)) + Chr(Hex_Dec(RozkazLAN9)) + Chr(Hex_Dec(RozkazLAN10)) + Chr(Hex_Dec(RozkazLAN11)) + Chr(Hex_Dec(RozkazLAN12)) + Chr(Hex_Dec(RozkazLAN13)) + Chr(Hex_Dec(RozkazLAN14)) + Chr(Hex_Dec(RozkazLAN15)) + Chr(Hex_Dec(RozkazLAN16)) + Chr(Hex_Dec(RozkazLAN17)) + Chr(Hex_Dec(RozkazLAN18)) + Chr(Hex_Dec(RozkazLAN19)) + Chr(Hex_Dec(RozkazLAN20)) + Chr(Hex_Dec(RozkazLAN23)) + Chr(Hex_Dec(RozkazLAN24)) + Chr(Hex_Dec(RozkazLAN27)) + Chr(Hex_Dec(RozkazLAN28))
        Przyszlo_LAN = ""
        Adres = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)

        ' The receiver is started before sending, so an early reply is not missed.
        Pushka = New Threading.Thread(AddressOf Receivedata)
        Pushka.IsBackground = True
        Pushka.Start()
        Tablica = System.Text.Encoding.Default.GetBytes(RozkazLAN)

        Client.Send(Tablica, Tablica.Length, Adres)
        CzasStart = DateAndTime.Timer
        ' Timer counts seconds since midnight, and adding 86400 before Mod keeps elapsed time
        ' right across midnight. The extra 1 ends the wait after about two seconds: started at
        ' 86399.5, at 1.5 the expression reaches 3.0.
        Do Until (DateAndTime.Timer - CzasStart + 86401) Mod 86400 >= 3
            Application.DoEvents()

            ' A reply counts only once at least 25 characters have arrived and the first is EB,
            ' and characters past the 25th are ignored.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                    Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) : Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) : Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                    Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))) : Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) : Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                    Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) : Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))) : Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                    Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))) : Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) : Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                    Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) : Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1))) : Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                    Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))) : Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) : Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                    Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) : Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))) : Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                    Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))) : Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) : Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                    Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))
                    Od1 = Hex_Dec(Od1A) : Od2 = Hex_Dec(Od2A) : Od3 = Hex_Dec(Od3A) : Od4 = Hex_Dec(Od4A) : Od5 = Hex_Dec(Od5A) : Od6 = Hex_Dec(Od6A) : Od7 = Hex_Dec(Od7A) : Od8 = Hex_Dec(Od8A) : Od9 = Hex_Dec(Od9A) : Od10 = Hex_Dec(Od10A)
                    Od11 = Hex_Dec(Od11A) : Od12 = Hex_Dec(Od12A) : Od13 = Hex_Dec(Od13A) : Od14 = Hex_Dec(Od14A) : Od15 = Hex_Dec(Od15A) : Od16 = Hex_Dec(Od16A) : Od17 = Hex_Dec(Od17A) : Od18 = Hex_Dec(Od18A) : Od19 = Hex_Dec(Od19A) : Od20 = Hex_Dec(Od20A)
                    Od21 = Hex_Dec(Od21A) : Od22 = Hex_Dec(Od22A) : Od23 = Hex_Dec(Od23A) : Od24 = Hex_Dec(Od24A) : Od25 = Hex_Dec(Od25A)
                    ' The first 23 reply bytes plus "0000" are checksummed, mirroring the request,
                    ' so the result can be compared with Od24A and Od25A.
                    LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + _
                                              Od21A + Od22A + Od23A + "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    GoTo uhorowanePMGO

                End If
            End If
        Loop

uhorowanePMGO:
        ' Reached both after decoding and after a timeout, and in the timeout case Od24A and Od25A
        ' are still empty from the reset.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            GoTo Prawidlowo
        Else
            If Ile_Petli = 0 Then
                Blad_Odczytu_Danych = "tak"
                GoTo WyjdzPMGO
            Else
                ' After the first failure Ile_Petli is 3 and the bar shows 1 of 4. The next pass
                ' rebuilds the request and starts a new receiver thread.
                Ile_Petli = Ile_Petli - 1
                Tasma.Value = Tasma.Maximum - Ile_Petli
                Call Sleep(500)
                GoTo anotheronePMGO
            End If
        End If
Prawidlowo:
' Success and failure both end here.
WyjdzPMGO:
        Tasma.Value = 0
    End Sub
End Class
End Namespace
