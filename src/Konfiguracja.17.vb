' Part of the configuration form that converts between two-digit hex strings and eight-character
' bit strings, shows or hides paired controls when a line type is chosen, and clears card and
' event memory after the user confirms. Clearing cards runs Kasowanie_Kart_LAN first, then checks
' the shared Blad_Odczytu_Danych flag, then resets one column in every row of the hotel table, and
' only after all that enables Timer_kasowanie_kart. Clearing events relies on errors from
' Kasowanie_Zdarzen_LAN reaching the click handler's Err object.
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the result one nibble at a time: the first character picks the high four bits and the
    ''' second character is appended as the low four, so "3C" gives "0011" followed by "1100", which
    ''' is "00111100". Only the characters 0 to 9 and uppercase A to F are matched.
    ''' </summary>
    Public Function Przeksztalcenie_Hex_na_Bity(ByVal Bajt)
        On Error Resume Next
        Dim Bity = "00000000"
        ' Pads short input so that Mid always has two positions to read: an empty value becomes
        ' "00" and "A" becomes "0A", which gives "00001010".
        If Len(Bajt) = 0 Then
            Bajt = "00"
        ElseIf Len(Bajt) = 1 Then
            Bajt = "0" & Bajt
        End If
        If Mid(Bajt, 1, 1) = "0" Then
            Bity = "0000"
        ElseIf Mid(Bajt, 1, 1) = "1" Then
            Bity = "0001"
        ElseIf Mid(Bajt, 1, 1) = "2" Then
            Bity = "0010"
        ElseIf Mid(Bajt, 1, 1) = "3" Then
            Bity = "0011"
        ElseIf Mid(Bajt, 1, 1) = "4" Then
            Bity = "0100"
        ElseIf Mid(Bajt, 1, 1) = "5" Then
            Bity = "0101"
        ElseIf Mid(Bajt, 1, 1) = "6" Then
            Bity = "0110"
        ElseIf Mid(Bajt, 1, 1) = "7" Then
            Bity = "0111"
        ElseIf Mid(Bajt, 1, 1) = "8" Then
            Bity = "1000"
        ElseIf Mid(Bajt, 1, 1) = "9" Then
            Bity = "1001"
        ElseIf Mid(Bajt, 1, 1) = "A" Then
            Bity = "1010"
        ElseIf Mid(Bajt, 1, 1) = "B" Then
            Bity = "1011"
        ElseIf Mid(Bajt, 1, 1) = "C" Then
            Bity = "1100"
        ElseIf Mid(Bajt, 1, 1) = "D" Then
            Bity = "1101"
        ElseIf Mid(Bajt, 1, 1) = "E" Then
            Bity = "1110"
        ElseIf Mid(Bajt, 1, 1) = "F" Then
            Bity = "1111"
        End If
        ' The low nibble is appended to the string the high-nibble branch left in Bity, so the
        ' high digit must be handled first.
        If Mid(Bajt, 2, 1) = "0" Then
            Bity = Bity & "0000"
        ElseIf Mid(Bajt, 2, 1) = "1" Then
            Bity = Bity & "0001"
        ElseIf Mid(Bajt, 2, 1) = "2" Then
            Bity = Bity & "0010"
        ElseIf Mid(Bajt, 2, 1) = "3" Then
            Bity = Bity & "0011"
        ElseIf Mid(Bajt, 2, 1) = "4" Then
            Bity = Bity & "0100"
        ElseIf Mid(Bajt, 2, 1) = "5" Then
            Bity = Bity & "0101"
        ElseIf Mid(Bajt, 2, 1) = "6" Then
            Bity = Bity & "0110"
        ElseIf Mid(Bajt, 2, 1) = "7" Then
            Bity = Bity & "0111"
        ElseIf Mid(Bajt, 2, 1) = "8" Then
            Bity = Bity & "1000"
        ElseIf Mid(Bajt, 2, 1) = "9" Then
            Bity = Bity & "1001"
        ElseIf Mid(Bajt, 2, 1) = "A" Then
            Bity = Bity & "1010"
        ElseIf Mid(Bajt, 2, 1) = "B" Then
            Bity = Bity & "1011"
        ElseIf Mid(Bajt, 2, 1) = "C" Then
            Bity = Bity & "1100"
        ElseIf Mid(Bajt, 2, 1) = "D" Then
            Bity = Bity & "1101"
        ElseIf Mid(Bajt, 2, 1) = "E" Then
            Bity = Bity & "1110"
        ElseIf Mid(Bajt, 2, 1) = "F" Then
            Bity = Bity & "1111"
        End If
        Return Bity
    End Function
    ''' <summary>
    ''' Reads the string as eight bits with the most significant bit first, since Mid is 1-based.
    ''' For example, "10100001" sums 128 + 32 + 1 = 161, and Hex turns that into "A1". Any character
    ''' other than "1" counts as a zero bit.
    ''' </summary>
    Public Function Przeksztalcenie_Bity_na_Hex(ByVal Bity)
        Dim Bajt = "00"
        ' The string "0" is implicitly converted to the integer 0.
        Dim Suma As Integer = "0"
        If Mid(Bity, 8, 1) = "1" Then
            Suma += 1
        End If
        If Mid(Bity, 7, 1) = "1" Then
            Suma += 2
        End If
        If Mid(Bity, 6, 1) = "1" Then
            Suma += 4
        End If
        If Mid(Bity, 5, 1) = "1" Then
            Suma += 8
        End If
        If Mid(Bity, 4, 1) = "1" Then
            Suma += 16
        End If
        If Mid(Bity, 3, 1) = "1" Then
            Suma += 32
        End If
        If Mid(Bity, 2, 1) = "1" Then
            Suma += 64
        End If
        If Mid(Bity, 1, 1) = "1" Then
            Suma += 128
        End If
        ' Hex gives no leading zero, so a sum of 5 yields "5". The check below pads it to "05", so
        ' the result always has two characters for sums up to 255.
        Bajt = Hex(Suma)
        If Len(Bajt) < 2 Then
            Bajt = "0" & Bajt
        End If
        Return Bajt
    End Function
    Private Sub DS2400HLn0_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn0_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn0_rodzaj.Text = "X" Or DS2400HLn0_rodzaj.Text = "P" Or DS2400HLn0_rodzaj.Text = "W" Then
            DS2400HTem0.Visible = False
            DS2400HAla0.Visible = False
        Else
            DS2400HTem0.Visible = True
            DS2400HAla0.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn1_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn1_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn1_rodzaj.Text = "X" Or DS2400HLn1_rodzaj.Text = "P" Then
            DS2400HTem1.Visible = False
            DS2400HAla1.Visible = False
        Else
            DS2400HTem1.Visible = True
            DS2400HAla1.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn2_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn2_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn2_rodzaj.Text = "X" Or DS2400HLn2_rodzaj.Text = "P" Then
            DS2400HTem2.Visible = False
            DS2400HAla2.Visible = False
        Else
            DS2400HTem2.Visible = True
            DS2400HAla2.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn3_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn3_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn3_rodzaj.Text = "X" Or DS2400HLn3_rodzaj.Text = "P" Then
            DS2400HTem3.Visible = False
            DS2400HAla3.Visible = False
        Else
            DS2400HTem3.Visible = True
            DS2400HAla3.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn4_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn4_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn4_rodzaj.Text = "X" Or DS2400HLn4_rodzaj.Text = "P" Then
            DS2400HTem4.Visible = False
            DS2400HAla4.Visible = False
        Else
            DS2400HTem4.Visible = True
            DS2400HAla4.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn5_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn5_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn5_rodzaj.Text = "X" Or DS2400HLn5_rodzaj.Text = "P" Then
            DS2400HTem5.Visible = False
            DS2400HAla5.Visible = False
        Else
            DS2400HTem5.Visible = True
            DS2400HAla5.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn6_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn6_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn6_rodzaj.Text = "X" Or DS2400HLn6_rodzaj.Text = "P" Then
            DS2400HTem6.Visible = False
            DS2400HAla6.Visible = False
        Else
            DS2400HTem6.Visible = True
            DS2400HAla6.Visible = True
        End If
    End Sub
    Private Sub DS2400HLn7_rodzaj_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400HLn7_rodzaj.SelectedIndexChanged
        On Error Resume Next
        If DS2400HLn7_rodzaj.Text = "X" Or DS2400HLn7_rodzaj.Text = "P" Then
            DS2400HTem7.Visible = False
            DS2400HAla7.Visible = False
        Else
            DS2400HTem7.Visible = True
            DS2400HAla7.Visible = True
        End If
    End Sub
    Private Sub Kasowanie_kart()
        On Error Resume Next
        Dim Odpowiedz As String
        Odpowiedz = MsgBox("Kasowanie pamięci będzie trwać 60 sekund. Czy chcesz kontynuować ?", MsgBoxStyle.YesNo, "Zalvanix")
        ' MsgBox returns a MsgBoxResult, and Yes has the value 6. Any other answer, including
        ' closing the box, leaves without doing anything.
        If CDbl(Odpowiedz) <> 6 Then Exit Sub
        ' Sets up the progress bar with 120 steps and starts it at 3 before the long clearing
        ' operation begins.
        Tasma.Maximum = 120
        Tasma.Value = 3
        Kasowanie_Kart_LAN()
        ' Blad_Odczytu_Danych is shared state that is checked right after Kasowanie_Kart_LAN
        ' returns. When it reads "tak", the database is left untouched.
        If Blad_Odczytu_Danych = "tak" Then
            MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim Pole As String
        Dim Sql_tekst As String
        Dim BazaS = New ADODB.Connection
        Dim Liczba_osob As New ADODB.Recordset
        ' From here on, errors jump to Blad_bazy instead of being skipped, so a failed open or
        ' update is reported rather than leaving the loop half done.
        On Error GoTo Blad_bazy
        BazaS.Open(string_bazy)
        Sql_tekst = "SELECT * FROM hotel ORDER BY Lp"
        Liczba_osob.ActiveConnection = BazaS
        ' A static cursor with optimistic locking allows each row to be edited and saved with
        ' Update while moving through the rows ordered by Lp.
        Liczba_osob.Open(Sql_tekst, BazaS, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Pole = "0"
        While Liczba_osob.EOF = False
            ' The column name is rebuilt on every row from Ktora. Every row then gets that same
            ' column set to eight zero characters, the same width that Przeksztalcenie_Hex_na_Bity
            ' produces.
            Pole = "L" & Ktora
            Liczba_osob.Fields(Pole).Value = "00000000"
            Liczba_osob.Update()
            Liczba_osob.MoveNext()
        End While
        Liczba_osob.Close()
        BazaS.Close()
        ' The timer is enabled only when every row has been updated and both objects are closed.
        ' An error path never reaches this line.
        Timer_kasowanie_kart.Enabled = True
        Exit Sub
Blad_bazy:
        ' Tests the adStateOpen bit so that only objects which actually opened get closed, because
        ' the error may happen before or after the open calls.
        If (Liczba_osob.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then Liczba_osob.Close()
        If (BazaS.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then BazaS.Close()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub
    Private Sub Kasowanie_zdarzen()
        ' Turns off error handling inside this method, so an error from Kasowanie_Zdarzen_LAN goes
        ' back to the caller. Because the caller uses Resume Next, that error stays in Err.Number
        ' for it to check.
        On Error GoTo 0
        Kasowanie_Zdarzen_LAN()
    End Sub
    Private Sub DS2400_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400_kasowanie_zdarzen.Click
        On Error Resume Next
        Dim Odpowiedz = 0
        Odpowiedz = MsgBox("Czy chcesz skasować pamięć zdarzeń", MsgBoxStyle.OkCancel, "Zalvanix")
        ' With OkCancel, OK has the value 1. Cancel leaves without clearing anything.
        If Odpowiedz = 1 Then
            Kasowanie_zdarzen()
            ' Catches both a raised error passed up from Kasowanie_zdarzen and the
            ' Blad_Odczytu_Danych flag being set, and reports either one as a read error.
            If Err.Number <> 0 Or Blad_Odczytu_Danych = "tak" Then
                MsgBox("błąd odczytu danych", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")
    End Sub
    Private Sub DS2400_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2400_kasowanie_kart.Click
        On Error Resume Next
        Dim Odpowiedz = 0
        Odpowiedz = MsgBox("UWAGA:" & vbCrLf & "program skasuje pamięć kart kontrolera" & vbCrLf & "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")
        ' Clearing runs only after OK here, and Kasowanie_kart then asks a second Yes/No question
        ' before doing any work.
        If Odpowiedz = 1 Then
            Kasowanie_kart()
        Else
            Exit Sub
        End If
    End Sub
End Class
End Namespace
