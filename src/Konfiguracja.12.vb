' Sends a 25-byte query frame over UDP to AdresBR on the port typed in KodPort, waits about two
' seconds for a reply whose first byte is EB, and checks that reply's CRC. Request and reply share
' form fields. The frame is built as hex text, LICZENIE_CCITT_ELARM turns LiczbaCCITTdoPoliczenia
' into CRC_H and CRC_L, and the reply text in Przyszlo_LAN is split into Od1A..Od25A and
' Od1..Od25. Failed attempts are retried while Tasma shows progress, and Blad_Odczytu_Danych
' becomes "tak" after the last failure.
Imports Microsoft.VisualBasic.MsgBoxResult
Imports System.Threading
Imports System.Text
Imports System.Globalization.CultureInfo
Imports System.Math
Imports ADODB
Imports System.Net
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub Test_linii_LAN_X()
        ' Any failing statement is skipped and execution goes on with the next line. That covers
        ' closing a client that was never opened and a non-numeric port text.
        On Error Resume Next
        Client.Close()
        ' The client is bound locally to the same port number that 107 uses as the destination
        ' port.
        Client = New UdpClient(CInt(KodPort.Text))
        Blad_Odczytu_Danych = "nie"

        Dim aaa As Byte() 'nie usuwac
        ' P counts the retries left. Going from 4 down to 0 gives five send attempts before the
        ' error flag is set.
        Dim P As Integer = "4" 'ilosc powtorzen w dol
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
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
            ' Od24A and Od25A are cleared on every pass, so a pass with no reply cannot match a
            ' checksum left over from an earlier reply.
            Od24A = ""
            Od25A = ""

            Przyszlo_LAN = ""

            Dim Czas As Thread 'nie usuwac !
            Dim EP As IPEndPoint

            'nadawanie zapytan do elarm w formacie HEX
            Dim Bajt1 As String = "EB"
            Dim Bajt2 As String = "BB"
            Dim Bajt3 As String = "50"
            ' Only the fourth byte carries data, Ktora in hex. Every other payload byte is zero.
            Dim Bajt4 As String = Dec_Hex(Ktora)
            Dim Bajt5 As String = "00"
            Dim Bajt6 As String = "00"
            Dim Bajt7 As String = "00"
            Dim Bajt8 As String = "00"
            Dim Bajt9 As String = "00"
            Dim Bajt10 As String = "00"
            Dim Bajt11 As String = "00"
            Dim Bajt12 As String = "00"
            Dim Bajt13 As String = "00"
            Dim Bajt14 As String = "00"
            Dim Bajt15 As String = "00"
            Dim Bajt16 As String = "00"
            Dim Bajt17 As String = "00"
            Dim Bajt18 As String = "00"
            Dim Bajt19 As String = "00"
            Dim Bajt20 As String = "00"
            Dim Bajt21 As String = "00"
            Dim Bajt22 As String = "00"
            Dim Bajt23 As String = "00"
            Dim Bajt24 As String = "00"
            Dim Bajt25 As String = "00"
            Dim WYSLIJ_LAN As String

            LiczbaCCITTdoPoliczenia = Bajt1 & Bajt2 & Bajt3 & Bajt4 & Bajt5 & Bajt6 & Bajt7 & Bajt8 & Bajt9 & Bajt10 & Bajt11 & Bajt12 & Bajt13 & Bajt14 & Bajt15 & Bajt16 & Bajt17 & Bajt18 & Bajt19 & Bajt20 & Bajt21 & Bajt22 & Bajt23 & Bajt24 & Bajt25
            LICZENIE_CCITT_ELARM()
            Bajt24 = Dec_Hex(CRC_H)
            Bajt25 = Dec_Hex(CRC_L)

            Me.Refresh()
            ' Each hex pair becomes one character code, giving a 25-character string with one
            ' character per frame byte.
            WYSLIJ_LAN = Chr(Hex_Dec(Bajt1)) & Chr(Hex_Dec(Bajt2)) & Chr(Hex_Dec(Bajt3)) & Chr(Hex_Dec(Bajt4)) & Chr(Hex_Dec(Bajt5)) & Chr(Hex_Dec(Bajt6)) & Chr(Hex_Dec(Bajt7)) & Chr(Hex_Dec(Bajt8)) & Chr(Hex_Dec(Bajt9)) & Chr(Hex_Dec(Bajt10)) & Chr(Hex_Dec(Bajt11)) & Chr(Hex_Dec(Bajt12)) & Chr(Hex_Dec(Bajt13)) & Chr(Hex_Dec(Bajt14)) & Chr(Hex_Dec(Bajt15)) & Chr(Hex_Dec(Bajt16)) & Chr(Hex_Dec(Bajt17)) & Chr(Hex_Dec(Bajt18)) & Chr(Hex_Dec(Bajt19)) & Chr(Hex_Dec(Bajt20)) & Chr(Hex_Dec(Bajt21)) & Chr(Hex_Dec(Bajt22)) & Chr(Hex_Dec(Bajt23)) & Chr(Hex_Dec(Bajt24)) & Chr(Hex_Dec(Bajt25))

            EP = New IPEndPoint(IPAddress.Parse(AdresBR), KodPort.Text)
            Przyszlo_LAN = ""
            ' The receiver thread starts before Send, so it is already running when a reply can
            ' arrive. As a background thread it does not keep the process alive.
            Czas = New Thread(AddressOf Receivedata)
            Czas.IsBackground = True
            Czas.Start()

            aaa = Encoding.Default.GetBytes(WYSLIJ_LAN)
            Client.Send(aaa, aaa.Length, EP)

            ' Timer counts seconds since midnight. Adding 86401 and taking Mod 86400 adds one
            ' second and survives the wrap at midnight, so the loop runs while elapsed time plus
            ' one is under 3, about two seconds. For example, start 86399.5 and now 0.5 gives (0.5
            ' - 86399.5 + 86401) Mod 86400 = 2, so it is still waiting after one second.
            CzasStart = DateAndTime.Timer
            Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
                ' DoEvents keeps the form responsive and lets Przyszlo_LAN change while this loop
                ' polls it.
                Application.DoEvents()
                ' The check needs at least 25 characters, a whole frame, before parsing.
                If Len(Przyszlo_LAN) > 24 Then
                    ' Asc reads only the first of the two characters Mid returns, so this tests
                    ' that the first byte is EB. Hex returns uppercase digits.
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then

                        'konwertuj wszystkie liczby na HEX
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

                        'zamien wszystkie pola na 10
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
                        Od19 = Hex_Dec(Od19A)
                        Od20 = Hex_Dec(Od20A)
                        Od21 = Hex_Dec(Od21A)
                        Od22 = Hex_Dec(Od22A)
                        Od23 = Hex_Dec(Od23A)
                        Od24 = Hex_Dec(Od24A)
                        Od25 = Hex_Dec(Od25A)

                        'liczenie CCITT
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ELARM()

                        ' This leaves only the waiting loop. The retry loop below decides whether
                        ' the attempt succeeded.
                        Exit Do

                    End If
                End If
            Loop                'tu moze nastapic wyjscie

            ' After a timeout, Od24A and Od25A are still empty and CRC_H and CRC_L still hold the
            ' request's CRC, so the comparison decides whether that pass counts as a failure.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            Else
                If P = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                End If
                P = P - 1
                ' After the first failure P is 3, so Value is 1. After the fourth failure Value
                ' reaches 4, equal to Maximum.
                Tasma.Value = Tasma.Maximum - P
                ' This waits before the next attempt. It runs on the form's thread, so the form
                ' does not respond during the pause.
                Sleep(500)
            End If
        Loop
        ' The progress bar is cleared whether the exchange succeeded or the error flag was set.
        Tasma.Value = 0

    End Sub
End Class
End Namespace
