' Sends a command frame to a controller over UDP, waits for a reply, and checks the reply's CRC,
' and it also holds button handlers that ask the user to confirm erasing the controller's event,
' PIN or card memory. X_Kasowanie_Zdarzen_RAM builds a 25-byte frame, gets its two CRC bytes from
' LICZENIE_CCITT_ELARM through the shared LiczbaCCITTdoPoliczenia, CRC_H and CRC_L fields, and
' sends it to AdresBR. The reply is read from the shared Przyszlo_LAN buffer while a background
' Receivedata thread runs. The outcome goes back to the click handlers only through the
' Blad_Odczytu_Danych flag, which they read right after the call.
Imports System.Net.Sockets

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Makes up to five send-and-wait attempts and stops at the first reply whose last two bytes
    ''' match a CRC recomputed over its first 23. It leaves Blad_Odczytu_Danych as "nie" on success
    ''' or sets it to "tak" when all attempts fail, and the decoded reply stays in Od1..Od25 and
    ''' Od1A..Od25A.
    ''' </summary>
    Private Sub X_Kasowanie_Zdarzen_RAM()

        ' Any failing statement, such as non-numeric port text, an unparsable AdresBR or a socket
        ' error, is skipped and execution continues, so failures show up only as timeouts and the
        ' final flag.
        On Error Resume Next

        ' The old socket is closed and a new one is bound to the port typed in KodPort, which is
        ' also the destination port used below.
        Client.Close()
        Client = New UdpClient(CType(KodPort.Text, Int32))

        ' Reset before any attempt, so a "tak" left by an earlier call can't leak into this one.
        Blad_Odczytu_Danych = "nie"
        Dim Data As Byte()
        Dim Time As Integer
        ' The string "4" converts implicitly to 4 and counts the remaining retries: after failures
        ' Time goes 4, 3, 2, 1, and a fifth failure finds it at 0, so at most five frames are
        ' sent.
        Time = "4"
        ' The bar's range equals the retry count, and each retry sets Value to Maximum - Time,
        ' which shows 1, 2, 3, 4.
        Tasma.Maximum = 4
        Tasma.Value = "0"


' Each retry restarts here, and clearing Od24A and Od25A matters because the CRC test after the
' wait compares exactly those two.
RED:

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
        Od24A = ""
        Od25A = ""
        ' The wait loop polls this buffer for the reply, so it is emptied before every send.
        Przyszlo_LAN = ""

        Dim T As Threading.Thread
        Dim remoteIPEndPoint As System.Net.IPEndPoint


        Dim Od1E As String
        Dim Od2E As String
        Dim Od3E As String
        Dim Od4E As String
        Dim Od5E As String
        Dim Od6E As String
        Dim Od7E As String
        Dim Od8E As String
        Dim Od9E As String
        Dim Od10E As String
        Dim Od11E As String
        Dim Od12E As String
        Dim Od13E As String
        Dim Od14E As String
        Dim Od15E As String
        Dim Od16E As String
        Dim Od17E As String
        Dim Od18E As String
        Dim Od19E As String
        Dim Od20E As String
        Dim Od21E As String
        Dim Od22E As String
        Dim Od23E As String
        Dim Od24E As String
        Dim Od25E As String

        Dim Od1ASCII As String
        Dim Od2ASCII As String
        Dim Od3ASCII As String
        Dim Od4ASCII As String
        Dim Od5ASCII As String
        Dim Od6ASCII As String
        Dim Od7ASCII As String
        Dim Od8ASCII As String
        Dim Od9ASCII As String
        Dim Od10ASCII As String
        Dim Od11ASCII As String
        Dim Od12ASCII As String
        Dim Od13ASCII As String
        Dim Od14ASCII As String
        Dim Od15ASCII As String
        Dim Od16ASCII As String
        Dim Od17ASCII As String
        Dim Od18ASCII As String
        Dim Od19ASCII As String
        Dim Od20ASCII As String
        Dim Od21ASCII As String
        Dim Od22ASCII As String
        Dim Od23ASCII As String
        Dim Od24ASCII As String
        Dim Od25ASCII As String
        Dim LiczbaCCITTdoPoliczeniaASCII As String

        ' Frame as hex-pair strings: three fixed header bytes, Ktora as byte 4, zero padding
        ' through byte 23, and bytes 24 and 25 held for the CRC.
        Od1E = "EB"
        Od2E = "BB"
        Od3E = "54"
        Od4E = Dec_Hex(Ktora)
        Od5E = "00"
        Od6E = "00"
        Od7E = "00"
        Od8E = "00"
        Od9E = "00"

        Od10E = "00"
        Od11E = "00"
        Od12E = "00"
        Od13E = "00"
        Od14E = "00"
        Od15E = "00"
        Od16E = "00"
        Od17E = "00"
        Od18E = "00"

        Od19E = "00"
        Od20E = "00"
        Od21E = "00"
        Od22E = "00"
        Od23E = "00"
        Od24E = "00"
        Od25E = "00"

        ' The CRC input covers all 25 pairs with the last two still "00", and the reply check
        ' appends "0000" to match. The field must be set before the parameterless call and CRC_H
        ' and CRC_L read after it, so these lines keep their order.
        LiczbaCCITTdoPoliczenia = Od1E & Od2E & Od3E & Od4E & Od5E & Od6E & Od7E & Od8E & Od9E & Od10E & Od11E & Od12E & Od13E & Od14E & Od15E & Od16E & Od17E & Od18E & Od19E & Od20E & Od21E & Od22E & Od23E & Od24E & Od25E
        LICZENIE_CCITT_ELARM()
        Od24E = Dec_Hex(CRC_H)
        Od25E = Dec_Hex(CRC_L)

        ' Repaints the form before the send and the polling wait begin.
        Me.Refresh()


        ' Each hex pair becomes one character with that code, and Encoding.Default turns each
        ' character back into a byte when the frame is sent.
        Od1ASCII = Chr(Hex_Dec(Od1E))
        Od2ASCII = Chr(Hex_Dec(Od2E))
        Od3ASCII = Chr(Hex_Dec(Od3E))
        Od4ASCII = Chr(Hex_Dec(Od4E))
        Od5ASCII = Chr(Hex_Dec(Od5E))
        Od6ASCII = Chr(Hex_Dec(Od6E))
        Od7ASCII = Chr(Hex_Dec(Od7E))
        Od8ASCII = Chr(Hex_Dec(Od8E))
        Od9ASCII = Chr(Hex_Dec(Od9E))
        Od10ASCII = Chr(Hex_Dec(Od10E))
        Od11ASCII = Chr(Hex_Dec(Od11E))
        Od12ASCII = Chr(Hex_Dec(Od12E))
        Od13ASCII = Chr(Hex_Dec(Od13E))
        Od14ASCII = Chr(Hex_Dec(Od14E))
        Od15ASCII = Chr(Hex_Dec(Od15E))
        Od16ASCII = Chr(Hex_Dec(Od16E))
        Od17ASCII = Chr(Hex_Dec(Od17E))
        Od18ASCII = Chr(Hex_Dec(Od18E))
        Od19ASCII = Chr(Hex_Dec(Od19E))
        Od20ASCII = Chr(Hex_Dec(Od20E))
        Od21ASCII = Chr(Hex_Dec(Od21E))
        Od22ASCII = Chr(Hex_Dec(Od22E))
        Od23ASCII = Chr(Hex_Dec(Od23E))
        Od24ASCII = Chr(Hex_Dec(Od24E))
        Od25ASCII = Chr(Hex_Dec(Od25E))
        LiczbaCCITTdoPoliczeniaASCII = Od1ASCII & Od2ASCII & Od3ASCII & Od4ASCII & Od5ASCII & Od6ASCII & Od7ASCII & Od8ASCII & Od9ASCII & Od10ASCII & Od11ASCII & Od12ASCII & Od13ASCII & Od14ASCII & Od15ASCII & Od16ASCII & Od17ASCII & Od18ASCII & Od19ASCII & Od20ASCII & Od21ASCII & Od22ASCII & Od23ASCII & Od24ASCII & Od25ASCII

        ' The destination is AdresBR on the same port the local socket was bound to.
        remoteIPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), CType(KodPort.Text, Int32))
        Przyszlo_LAN = ""
        ' The receiver starts before the send so it is already running when the reply arrives, and
        ' as a background thread it does not keep the process alive. A new thread starts on each
        ' attempt.
        T = New Threading.Thread(AddressOf Receivedata)

        With T
            .IsBackground = True
            .Start()
        End With

        Data = System.Text.Encoding.Default.GetBytes(LiczbaCCITTdoPoliczeniaASCII)
        Client.Send(Data, Data.Length, remoteIPEndPoint)

        ' CzasStart is Timer rounded to a whole second, and (Timer - CzasStart + 86401) Mod 86400
        ' equals elapsed + 1, so the loop runs while elapsed < 2. Across midnight, for example
        ' CzasStart 86399 and Timer 0.5, the sum gives 2.5, read as 1.5 s elapsed. Because of the
        ' rounding, the real wait is about 1.5 to 2.5 s.
        CzasStart = CInt(DateAndTime.Timer)
        Do While (DateAndTime.Timer - CzasStart + 86401) Mod 86400 < 3
            ' Lets the form process messages and stay responsive while polling.
            Application.DoEvents()

            ' Needs at least 25 characters, with the first having code EB. Asc reads only the
            ' first character of the two-character Mid.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                    ' Each of the 25 reply characters is turned into a hex string, and bytes
                    ' beyond 25 are ignored.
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

                    ' Numeric copies of the same 25 bytes.
                    Od1 = CInt(Hex_Dec(Od1A))
                    Od2 = CInt(Hex_Dec(Od2A))
                    Od3 = CInt(Hex_Dec(Od3A))
                    Od4 = CInt(Hex_Dec(Od4A))
                    Od5 = CInt(Hex_Dec(Od5A))
                    Od6 = CInt(Hex_Dec(Od6A))
                    Od7 = CInt(Hex_Dec(Od7A))
                    Od8 = CInt(Hex_Dec(Od8A))
                    Od9 = CInt(Hex_Dec(Od9A))
                    Od10 = CInt(Hex_Dec(Od10A))
                    Od11 = CInt(Hex_Dec(Od11A))
                    Od12 = CInt(Hex_Dec(Od12A))
                    Od13 = CInt(Hex_Dec(Od13A))
                    Od14 = CInt(Hex_Dec(Od14A))
                    Od15 = CInt(Hex_Dec(Od15A))
                    Od16 = CInt(Hex_Dec(Od16A))
                    Od17 = CInt(Hex_Dec(Od17A))
                    Od18 = CInt(Hex_Dec(Od18A))
                    Od19 = CInt(Hex_Dec(Od19A))
                    Od20 = CInt(Hex_Dec(Od20A))
                    Od21 = CInt(Hex_Dec(Od21A))
                    Od22 = CInt(Hex_Dec(Od22A))
                    Od23 = CInt(Hex_Dec(Od23A))
                    Od24 = CInt(Hex_Dec(Od24A))
                    Od25 = CInt(Hex_Dec(Od25A))


                    ' Recomputes the CRC over reply bytes 1 to 23 plus "0000", the same way as for
                    ' the sent frame, leaving the result in CRC_H and CRC_L.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()

                    ' Stops waiting at the first reply that passes the length and header check,
                    ' whether or not its CRC turns out to match.
                    GoTo End_Test
                End If
            End If

        Loop
' Reached after a reply or after the wait ends. On a timeout Od24A and Od25A still hold "" from
' the reset at RED.
End_Test:

        ' Both sides go through Dec_Hex, so the received and computed CRC bytes are compared in
        ' the same text format.
        If (Od24A & Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then GoTo Brawo

        ' No retries left: flag the failure and skip the remaining steps.
        If Time = 0 Then
            Blad_Odczytu_Danych = "tak"
            GoTo Brawo
        End If

        ' Counts down one retry and moves the progress bar before pausing and resending from RED.
        Time = Time - 1
        Tasma.Value = Tasma.Maximum - Time

        Sleep(500)
        GoTo RED

Brawo:
        ' The bar returns to 0 on both success and failure.
        Tasma.Value = 0

    End Sub

    ''' <summary>
    ''' MsgBox with OkCancel returns 1 for OK. On OK the event wipe runs, and the handler shows an
    ''' error if the flag is "tak" or a success message otherwise. Cancel exits silently.
    ''' </summary>
    Private Sub DS2400H_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400H_kasowanie_zdarzen.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("Czy chcesz skasować pamięć zdarzeń", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then

            X_Kasowanie_Zdarzen_RAM()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")

    End Sub

    ''' <summary>
    ''' Same confirm, run and check pattern, calling X_Kasowanie_PIN and reporting through the same
    ''' flag.
    ''' </summary>
    Private Sub DS2400H_kasowanie_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400H_kasowanie_PIN.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("UWAGA:" & vbCrLf & "program skasuje wszystkie wpisane kody PIN" & vbCrLf & "konieczne będzie ponowne wpisanie", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then
            X_Kasowanie_PIN()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        MsgBox("Pamięć PIN została skasowana", MsgBoxStyle.Information, "Zalvanix")
    End Sub

    ''' <summary>
    ''' On OK it calls X_Kasowanie_Kart, and this handler shows no message afterwards.
    ''' </summary>
    Private Sub DS2400H_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400H_kasowanie_kart.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("UWAGA:" & vbCrLf & "program skasuje pamięć kart kontrolera" & vbCrLf & "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then
            X_Kasowanie_Kart()

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the DS2400H event button, also using X_Kasowanie_Zdarzen_RAM.
    ''' </summary>
    Private Sub DS2400S_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400S_kasowanie_zdarzen.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("Czy chcesz skasować pamięć zdarzeń", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then

            X_Kasowanie_Zdarzen_RAM()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")

    End Sub

    ''' <summary>
    ''' On OK it calls X_Kasowanie_Kart, then shows an error if the flag is "tak" or a success
    ''' message otherwise.
    ''' </summary>
    Private Sub DS2400S_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400S_kasowanie_kart.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("UWAGA:" & vbCrLf & "program skasuje pamięć kart kontrolera" & vbCrLf & "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then
            X_Kasowanie_Kart()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        MsgBox("Pamięć kart została skasowana", MsgBoxStyle.Information, "Zalvanix")


    End Sub

    ''' <summary>
    ''' Same flow as the DS2400H PIN button, using X_Kasowanie_PIN and the shared flag.
    ''' </summary>
    Private Sub DS2400S_kasowanie_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400S_kasowanie_PIN.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("UWAGA:" & vbCrLf & "program skasuje wszystkie wpisane kody PIN" & vbCrLf & "konieczne będzie ponowne wpisanie", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then

            X_Kasowanie_PIN()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        MsgBox("Pamięć PIN została skasowana", MsgBoxStyle.Information, "Zalvanix")
    End Sub

    ''' <summary>
    ''' Same event-wipe flow, through X_Kasowanie_Zdarzen_RAM and the Blad_Odczytu_Danych check.
    ''' </summary>
    Private Sub DS2430_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2430_kasowanie_zdarzen.Click

        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("Czy chcesz skasować pamięć zdarzeń", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then

            X_Kasowanie_Zdarzen_RAM()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")


    End Sub


    ''' <summary>
    ''' Card wipe through X_Kasowanie_Kart, with an error message if the flag is "tak" and a success
    ''' message otherwise.
    ''' </summary>
    Private Sub DS2430_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2430_kasowanie_kart.Click
        On Error Resume Next

        Dim x As Integer
        x = 0

        x = MsgBox("UWAGA:" & vbCrLf & "program skasuje pamięć kart kontrolera" & vbCrLf & "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")

        If x = 1 Then
            X_Kasowanie_Kart()
            If Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

        Else
            Exit Sub
        End If

        MsgBox("Pamięć kart została skasowana", MsgBoxStyle.Information, "Zalvanix")

    End Sub


End Class
End Namespace
