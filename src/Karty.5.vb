' Three button handlers on the hotel card form, all running under On Error Resume Next. The first
' writes one card's access to one gate: it reads the card's row from the hotel table and sets the
' gate's bit in that row's permission string. It then saves the row, pushes the card to the
' controller and compares the readback fields with the expected values. The second shows a
' progress frame while events are read from all lines. The third finds cards whose expiry has
' passed, resets their permissions on every gate and rewrites them. Selection state moves between
' the handlers through class fields, and the sentinels 999, 99 and 99999 mark "nothing selected".
Imports System.Math
Imports ADODB

Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form


#Region "wpisz kartę"
    ''' <summary>
    ''' Adds one gate (KtoryGS) on one controller line (Ktora) to the card selected in the grid
    ''' (Autonumer). The E2 and other controller types follow nearly the same steps, but differ in
    ''' the staff-card handling, in masking the permission string and in which readback layouts
    ''' count as success.
    ''' </summary>
    Private Sub Klawisz_Wpisz_karte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Wpisz_karte.Click
        ' Any runtime error is skipped and execution resumes at the next statement, so besides the
        ' card lookup the readback check at the end is the only report of a failed write.
        On Error Resume Next
        ' On an E2 controller only staff cards may be written here, and guest cards are turned
        ' away before any database work.
        If TypBR = "E2" Then
            If Karta_personelu.Checked = True Then
            Else
                MsgBox("kartę gościa można wpisać w zakładce DEPOZYTOR", MsgBoxStyle.Critical, "Zalvanix")
                GoTo omin
            End If

            Dim Bity, Bity1 As String
            Uprawnienia = "0"

            ' The sentinel values set at the end of this handler and by the expiry scan fall
            ' outside these ranges, so the user must pick a card and a room again.
            If Autonumer > 0 And Autonumer < 4000 And KtoryGS >= 0 And KtoryGS < 8 And Ktora >= 0 And Ktora < 200 Then
            Else
                MsgBox("Proszę wskazać kartę i pokój", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            Dim q As Integer = MsgBox("karta   " + Jakie_nazwisko + vbCrLf + "pokój   " + Ktory_pokoj, MsgBoxStyle.YesNo, "Zalvanix")
            ' MsgBox returns 7 for No, so No cancels without touching the database.
            If q = "7" Then
                Exit Sub
            End If

            ' LIKE with no wildcard works as an exact match on the row number, so exactly one row
            ' is expected.
            Dim Sql As String = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
            Dim conn As New ADODB.Connection()
            conn.Open(string_bazy)
            Dim rs As New ADODB.Recordset
            rs.ActiveConnection = conn
            rs.Open(Sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            Dim nazwa_pola As String = "0"
            Dim uprawnienia_karty As String = ""

            ' Zero or several matching rows abort here, before any field is changed.
            If rs.RecordCount <> 1 Then
                rs.Close()
                conn.Close()
                MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If rs.RecordCount = 1 Then
                Karta = rs.Fields("NumKarty").Value
                nazwa_pola = "L" & Ktora
                ' The "A" prefix keeps an empty field from yielding an empty string, so an empty
                ' field gives "A" and a stored 8-character permission gives length 9.
                Uprawnienia = "A" & rs.Fields(nazwa_pola).Value
                uprawnienia_karty = "A" & rs.Fields(nazwa_pola).Value

                ' An empty or malformed permission falls back to the base value "7F002400", whose
                ' last byte has no gate bits set.
                If (Uprawnienia = "A" Or Len(Uprawnienia) <> 9) Then
                    Uprawnienia = "7F002400"
                Else
                    Uprawnienia = Mid(Uprawnienia, 2, 8)
                End If
            End If

            ' Only the last two hex characters hold the gate bits, and the first six are rebuilt
            ' as "7F0024" below.
            Bity = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))    'bity

            ' Gate n sets character 8−n of the bit string and keeps every other character, so
            ' gates already granted stay. Example: Bity "00000001" with KtoryGS 2 gives
            ' "00000101".
            Bity1 = "00000000"
            If KtoryGS = "00" Or KtoryGS = "0" Then Bity1 = Mid(Bity, 1, 7) + "1"
            If KtoryGS = "01" Or KtoryGS = "1" Then Bity1 = Mid(Bity, 1, 6) + "1" + Mid(Bity, 8, 1)
            If KtoryGS = "02" Or KtoryGS = "2" Then Bity1 = Mid(Bity, 1, 5) + "1" + Mid(Bity, 7, 2)
            If KtoryGS = "03" Or KtoryGS = "3" Then Bity1 = Mid(Bity, 1, 4) + "1" + Mid(Bity, 6, 3)
            If KtoryGS = "04" Or KtoryGS = "4" Then Bity1 = Mid(Bity, 1, 3) + "1" + Mid(Bity, 5, 4)
            If KtoryGS = "05" Or KtoryGS = "5" Then Bity1 = Mid(Bity, 1, 2) + "1" + Mid(Bity, 4, 5)
            If KtoryGS = "06" Or KtoryGS = "6" Then Bity1 = Mid(Bity, 1, 1) + "1" + Mid(Bity, 3, 6)
            If KtoryGS = "07" Or KtoryGS = "7" Then Bity1 = "1" + Mid(Bity, 2, 7)

            Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(Bity1)
            ' For E2 the seventh character is forced to "0", which clears the upper hex digit.
            ' Example: "7F0024A4" becomes "7F002404", so only the bits for gates 0 to 3 survive.
            Uprawnienia = Mid(Uprawnienia, 1, 6) + "0" + Mid(Uprawnienia, 8, 1)
            rs.Fields(nazwa_pola).Value = Uprawnienia

            ' An unlimited card gets an empty Wazna. The expiry scan selects only values starting
            ' with "20", so it never touches such a card.
            If Bezterminowa.Checked = False Then
                Dim Data_1 As Date
                Data_1 = Do_dnia.Value
                rs.Fields("Wazna").Value = Data_1.Year & "-" & Mid((Data_1.Month + 100), 2, 2) & "-" & Mid((Data_1.Day + 100), 2, 2)
                Tabela_Karty.CurrentRow.Cells("Ważna").Value = Data_1.Year & "-" & Mid((Data_1.Month + 100), 2, 2) & "-" & Mid((Data_1.Day + 100), 2, 2)
            Else
                rs.Fields("Wazna").Value = ""
                Tabela_Karty.CurrentRow.Cells("Ważna").Value = ""
            End If

            ' The row is saved and the connection closed before the controller write, so the
            ' database holds the new permission even if the device write fails.
            rs.Update()
            rs.Close()
            conn.Close()

            ' The call takes no arguments, so it works from the shared fields Karta, Uprawnienia
            ' and Ktora set above.
            Wpisanie_jednej_karty_do_jednego_sterownika()
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Refresh()

            ' Success is judged by joining the readback fields and comparing them with the card
            ' number and permission just written. The E2 path accepts two layouts, with the card
            ' number in seven fields or in four fields.
            If Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A = Karta And Od13A + Od14A + Od15A + Od16A = Uprawnienia Then
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
            ElseIf Od6A + Od7A + Od8A + Od9A = Karta And Od13A + Od14A + Od15A + Od16A = Uprawnienia Then
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
            Else
                MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
            End If
        Else
            ' For a staff card on other controller types the user may choose a master card that
            ' opens all passages. That path skips the per-gate bit logic entirely.
            If Autonumer > 0 And Autonumer < 4000 Then
                If Karta_personelu.Checked = True Then
                    Dim n As Short = MsgBox("Wpisywana karta jest kartą personelu, czy ma otwierać wszystkie przejścia ?", MsgBoxStyle.YesNo, "Zalvanix")
                    ' MsgBox returns 6 for Yes, and No continues with the normal single-gate write
                    ' below.
                    If n = 6 Then
                        Wpisanie_karty_master()
                        GoTo omin
                    End If
                End If
            End If


            Dim Bity, Bity1 As String
            Uprawnienia = "0"

            If Autonumer > 0 And Autonumer < 4000 And KtoryGS >= 0 And KtoryGS < 8 And Ktora >= 0 And Ktora < 200 Then
            Else
                MsgBox("Proszę wskazać kartę i pokój", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            Dim q As Integer = MsgBox("karta   " + Jakie_nazwisko + vbCrLf + "pokój   " + Ktory_pokoj, MsgBoxStyle.YesNo, "Zalvanix")
            If q = "7" Then
                Exit Sub
            End If

            Dim Sql As String = "SELECT * FROM hotel WHERE [Lp] LIKE '" & Autonumer & "' ORDER BY Lp"
            Dim conn As New ADODB.Connection()
            conn.Open(string_bazy)
            Dim rs As New ADODB.Recordset
            rs.ActiveConnection = conn
            rs.Open(Sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            Dim nazwa_pola As String = "0"
            Dim uprawnienia_karty As String = ""

            If rs.RecordCount <> 1 Then
                rs.Close()
                conn.Close()
                MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If rs.RecordCount = 1 Then
                Karta = rs.Fields("NumKarty").Value
                nazwa_pola = "L" & Ktora
                Uprawnienia = "A" & rs.Fields(nazwa_pola).Value
                uprawnienia_karty = "A" & rs.Fields(nazwa_pola).Value

                If (Uprawnienia = "A" Or Len(Uprawnienia) <> 9) Then
                    Uprawnienia = "7F002400"
                Else
                    Uprawnienia = Mid(Uprawnienia, 2, 8)
                End If
            End If

            Bity = Przeksztalcenie_Hex_na_Bity(Mid(Uprawnienia, 7, 2))    'bity

            Bity1 = "00000000"
            If KtoryGS = "00" Or KtoryGS = "0" Then Bity1 = Mid(Bity, 1, 7) + "1"
            If KtoryGS = "01" Or KtoryGS = "1" Then Bity1 = Mid(Bity, 1, 6) + "1" + Mid(Bity, 8, 1)
            If KtoryGS = "02" Or KtoryGS = "2" Then Bity1 = Mid(Bity, 1, 5) + "1" + Mid(Bity, 7, 2)
            If KtoryGS = "03" Or KtoryGS = "3" Then Bity1 = Mid(Bity, 1, 4) + "1" + Mid(Bity, 6, 3)
            If KtoryGS = "04" Or KtoryGS = "4" Then Bity1 = Mid(Bity, 1, 3) + "1" + Mid(Bity, 5, 4)
            If KtoryGS = "05" Or KtoryGS = "5" Then Bity1 = Mid(Bity, 1, 2) + "1" + Mid(Bity, 4, 5)
            If KtoryGS = "06" Or KtoryGS = "6" Then Bity1 = Mid(Bity, 1, 1) + "1" + Mid(Bity, 3, 6)
            If KtoryGS = "07" Or KtoryGS = "7" Then Bity1 = "1" + Mid(Bity, 2, 7)

            ' Unlike the E2 path, the full last byte is kept here, so any of gates 0 to 7 can be
            ' stored.
            Uprawnienia = "7F0024" & Przeksztalcenie_Bity_na_Hex(Bity1)

            rs.Fields(nazwa_pola).Value = Uprawnienia

            If Bezterminowa.Checked = False Then
                ' This builds the date as year, month and day with two-digit month and day.
                ' The expiry scan reads it as yyyy-MM-dd.
                rs.Fields("Wazna").Value = Do_dnia.Value.Year & "-" & Mid((Do_dnia.Value.Month + 100), 2, 2) & "-" & Mid((Do_dnia.Value.Day + 100), 2, 2)
                Tabela_Karty.CurrentRow.Cells("Ważna").Value = Do_dnia.Value.Year & "-" & Mid((Do_dnia.Value.Month + 100), 2, 2) & "-" & Mid((Do_dnia.Value.Day + 100), 2, 2)
            Else
                rs.Fields("Wazna").Value = ""
                Tabela_Karty.CurrentRow.Cells("Ważna").Value = ""
            End If

            rs.Update()
            rs.Close()
            conn.Close()

            Wpisanie_jednej_karty_do_jednego_sterownika()
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Refresh()

            ' This path checks one more readback layout first, with the card number in Od4A to
            ' Od7A and the permission in Od8A to Od11A.
            If Od4A + Od5A + Od6A + Od7A = Karta And Od8A + Od9A + Od10A + Od11A = Uprawnienia Then
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
            Else
                If Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A = Karta And Od13A + Od14A + Od15A + Od16A = Uprawnienia Then
                    MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
                ElseIf Od6A + Od7A + Od8A + Od9A = Karta And Od13A + Od14A + Od15A + Od16A = Uprawnienia Then
                    MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
                Else
                    MsgBox("Karta nie została wpisana do urządzenia", MsgBoxStyle.Critical, "Zalvanix")
                End If
            End If
        End If


' The selection is cleared here after a write, a rejected guest card or the master-card path. The
' Exit Sub branches above leave the current selection in place.
omin:

        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
    End Sub
#End Region

#Region "CZYTANIE GOSCI"
    ''' <summary>
    ''' Showing and refreshing the frame first paints it before the blocking read of all lines
    ''' starts.
    ''' </summary>
    Private Sub Klawisz_Zdarzenia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zdarzenia.Click
        On Error Resume Next
        Ramka_czytanie.Visible = True
        Ramka_czytanie.Refresh()
        Czytanie_wszystkich_linii()
        Ramka_czytanie.Visible = False
    End Sub
#End Region

#Region "ZABLOKUJ KARTY - ale takie których data jest nie większa niż data podana"
    ''' <summary>
    ''' Blocks expired cards. Each row whose Wazna is past due gets "7F002400" on every gate line,
    ''' has its expiry cleared and is written to each line's controller. Guest cards are then
    ''' rewritten.
    ''' </summary>
    Private Sub Klawisz_Zablokuj_niewazne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zablokuj_niewazne.Click
        On Error Resume Next
        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.White
        txtKod.Text = ""
        txtNumKarty.Text = ""
        ' The selection sentinels are set first so that a later single-card write demands a fresh
        ' selection.
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Refresh()
        Dim Data2 As Date
        Dim Rok, Miesiac, Dzien, Godzina As String

        Data2 = DateTime.Now

        Rok = Data2.Year
        Miesiac = Mid(Data2.Month + 100, 2, 2)
        Dzien = Mid(Data2.Day + 100, 2, 2)
        Godzina = Mid(Data2.Hour + 100, 2, 2)

        ' The chosen hour becomes two digits, for example "12" becomes "12". An empty box gives
        ' Val 0 and so "00".
        Dim Doba As String = Mid(Val(cboDoba.Text) + 100, 2, 2)

        ' Only rows whose expiry starts with "20" are scanned, which skips unlimited cards with an
        ' empty Wazna.
        Dim Sql As String = "SELECT * FROM hotel WHERE [Wazna] LIKE '" & 20 & "%' ORDER BY Lp"
        Dim conn As New ADODB.Connection()
        conn.Open(string_bazy)
        Dim rs As New ADODB.Recordset
        rs.ActiveConnection = conn
        rs.Open(Sql, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If rs.State = ObjectStateEnum.adStateOpen AndAlso rs.RecordCount > 0 Then
            Do Until rs.EOF
                Dim slow As String = rs.Fields("Wazna").Value
                ' With no hour chosen, a card whose expiry date is today or later is kept.
                ' Otherwise the hour-precise test below decides.
                If Len(cboDoba.Text) = 0 And CInt(Rok + Miesiac + Dzien) <= CInt(Mid(slow, 1, 4) + Mid(slow, 6, 2) + Mid(slow, 9, 2)) Then
                Else
                    ' The current yyyymmddhh is compared with the expiry date plus the chosen
                    ' hour. Example: with hour "12", a card is kept until 12:00 on its expiry day
                    ' and blocked from then on.
                    If CInt(Rok + Miesiac + Dzien + Godzina) < CInt(Mid(slow, 1, 4) + Mid(slow, 6, 2) + Mid(slow, 9, 2) + Doba) Then
                        GoTo omin
                    End If

                    Autonumer = rs.Fields("Lp").Value
                    Karta = rs.Fields("NumKarty").Value

                    Uprawnienia = "7F002400"

                    ' Gate lines are walked from Num 0 upward, and the loop stops at the first
                    ' missing number, so only consecutive numbers from 0 are reached.
                    Dim Ktory As Integer = "0"
                    Do
                        Tasma.Value = "0"

                        Dim Sql1 As String = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktory & "'"
                        Dim rs1 As New ADODB.Recordset
                        rs1.ActiveConnection = conn
                        rs1.Open(Sql1, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                        If rs1.RecordCount = 1 Then
                            Ktora = Ktory
                            ' The line's type, address, port and status are loaded into shared
                            ' fields so the write routine addresses this line's controller.
                            TypBR = rs1.Fields("Typ").Value
                            AdresBR = rs1.Fields("Adres").Value
                            PortBR = rs1.Fields("Port").Value
                            StatusBR = rs1.Fields("Status").Value
                            Dim nazwa_pola As String = "0"
                            nazwa_pola = "L" & Ktora
                            ' Every line gets the base permission with no gate bits, and clearing
                            ' Wazna keeps later scans from picking this card again.
                            rs.Fields(nazwa_pola).Value = "7F002400"
                            rs.Fields("Wazna").Value = ""
                            rs.Update()
                        Else
                            Ktora = "999"
                        End If
                        rs1.Close()
                        If Ktora <> "999" Then          'JESTWBAZE
                            Wpisanie_jednej_karty_do_jednego_sterownika()
                            Tasma.Value = "0"
                        Else
                            Exit Do
                        End If

                        Ktory = Ktory + 1
                    Loop
                End If

omin:
                rs.MoveNext()
            Loop

        End If

        rs.Close()
        conn.Close()
        ' After a short pause, guest cards are written again, once the expired ones have been
        ' blocked on every line.
        Sleep(300)
        Wpisz_karty_goscia()
        MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
    End Sub
#End Region

End Class
End Namespace
