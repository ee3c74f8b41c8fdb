' Marks in the card grid every card that the chosen room's reader lists with access through the
' chosen gate. The click handler needs Ktora (room) and KtoryGS (gate) to have been set elsewhere,
' and it treats "999" and "99" as "nothing chosen". It first fills the grid from table hotel. It
' then reads the reader's settings for that room from hotelgate into class fields. Finally it
' walks the hotel rows a second time in the same order. For each card it loads shared fields,
' calls one of two LAN routines, and compares the card number and one permission bit against the
' Od* fields, painting matching rows yellow. At the end it resets the selection fields and the
' progress bar.
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works entirely through class-level fields shared with the other Karty parts: Ktora, KtoryGS,
    ''' Karta, Uprawnienia, Autonumer, AdrLO, AdrHI, the *BR reader fields and the Od* fields. The
    ''' order of steps matters, because the second pass relies on the grid rows built by the first
    ''' pass.
    ''' </summary>
    Private Sub Klawisz_SprawdzeniePrzejscia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_SprawdzeniePrzejscia.Click
        ' With Resume Next, any failing statement is skipped and the next one runs. Errors are
        ' noticed only where Err.Number is checked right after a call. A failed field read or row
        ' access inside the loops passes silently.
        On Error Resume Next

        ' Either sentinel alone is enough to refuse the check. Both are set back at the end of a
        ' completed run, so every check needs a fresh room choice.
        If Ktora = "999" Or KtoryGS = "99" Then
            MsgBox("Proszę wskazać pokój", vbOKOnly + vbCritical, "Zalvanix")
        Else

            ' Koniec is reset to "nie" here but not read anywhere in this method.
            Koniec = "nie"
            ' A white selection colour and multi-select let rows be selected and deselected during
            ' marking without hiding the yellow back colour.
            Tabela_Karty.MultiSelect = True
            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
            Refresh()

            Czyszczenie_ramki_edycja()
            ' Clearing the rows also drops any yellow marks left by an earlier check, because new
            ' rows start with the default style.
            Tabela_Karty.Rows.Clear()
            Tabela_Karty.Refresh()

            Dim Polaczenie As ADODB.Connection

            Dim Rekord As ADODB.Recordset

            Dim strSQL As String

            Dim StrSQLKarty As String

            ' Both passes over hotel use ORDER BY Lp. This keeps the n-th record of the second
            ' pass on the n-th grid row, which is what the Wiersz counter depends on.
            strSQL = "SELECT * FROM hotel ORDER BY Lp"

            Polaczenie = New ADODB.Connection

            ' Err is cleared first so that an error left over from earlier code does not trip the
            ' check below.
            Err.Clear()
            Polaczenie.Open(Zmienne_publiczne.string_bazy)
            If Err.Number <> 0 Then
                MsgBox(Err.Description, vbOKOnly + vbCritical, "Zalvanix")
                Exit Sub
            End If

            Rekord = New ADODB.Recordset
            Rekord.ActiveConnection = Polaczenie

            ' A static cursor gives a real RecordCount, which the progress bar range and the empty
            ' check below use.
            Rekord.Open(strSQL, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If Err.Number <> 0 Then
                MsgBox(Err.Description, vbOKOnly + vbCritical, "Zalvanix")
                Polaczenie.Close()
                Exit Sub
            End If

            ' Setting Maximum to 0 first pulls any leftover Value down to 0 before the new range
            ' applies. For example, 40 records give a range of 0 to 41.
            Tasma.Maximum = 0
            Tasma.Maximum = Rekord.RecordCount + 1
            Tasma.Value = 0

            Dim Waznosc As String

            If Rekord.RecordCount > 0 Then

                While Rekord.EOF = False

                    ' Concatenating with "" turns a Null validity into an empty string for the
                    ' grid cell.
                    Waznosc = "" & Rekord.Fields("Wazna").Value

                    ' The column order here is Lp, surname, type, validity, card number. Later
                    ' code only addresses rows by index, not by these values.
                    Tabela_Karty.Rows.Add(Rekord.Fields("Lp").Value, Rekord.Fields("Nazwisko").Value, Rekord.Fields("Typ").Value, Waznosc, Rekord.Fields("NumKarty").Value)

                    Rekord.MoveNext()

                End While

            End If

            Rekord.Close()
            Rekord = Nothing

            Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White

            ' With no wildcard in Ktora, LIKE behaves as an exact match on Num. For example, Ktora
            ' "12" matches only Num 12.
            StrSQLKarty = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "'"

            Rekord = New ADODB.Recordset
            Rekord.ActiveConnection = Polaczenie

            Err.Clear()
            Rekord.Open(StrSQLKarty, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If Err.Number <> 0 Then
                MsgBox(Err.Description, vbOKOnly + vbCritical, "Zalvanix")
                Polaczenie.Close()
                Exit Sub
            End If

            ' The reader fields are set only when exactly one row matches. With zero or several
            ' matches, the check stops here.
            If Rekord.RecordCount() = 1 Then

                ' These class fields hold the reader's settings for the rest of the scan. TypBR
                ' alone picks which LAN routine is called and which Od* fields are compared.
                TypBR = Rekord.Fields("Typ").Value
                AdresBR = Rekord.Fields("Adres").Value
                PortBR = Rekord.Fields("Port").Value
                StatusBR = Rekord.Fields("Status").Value
                RodzajBR = Rekord.Fields("Wjazd").Value

            Else

                ' Zero or several hotelgate rows for the room end the check with the same prompt
                ' as a missing room choice, after both objects are closed.
                MsgBox("Proszę wskazać pokój", vbOKOnly + vbCritical, "Zalvanix")
                Rekord.Close()
                Polaczenie.Close()
                Exit Sub

            End If

            Rekord.Close()

            ' DoEvents lets the form process pending messages so the filled grid is painted before
            ' the long second pass.
            Application.DoEvents()

            Dim strSQLZERO As String

            strSQLZERO = "SELECT * FROM hotel ORDER BY Lp"

            Dim RsZERO As ADODB.Recordset

            ' A separate recordset walks hotel again because the first one was closed after
            ' filling the grid.
            RsZERO = New ADODB.Recordset
            RsZERO.ActiveConnection = Polaczenie

            Err.Clear()
            RsZERO.Open(strSQLZERO, Polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If Err.Number <> 0 Then
                MsgBox(Err.Description, vbOKOnly + vbCritical, "Zalvanix")
                Polaczenie.Close()
                Exit Sub
            End If

            Dim Wiersz As Integer = 0

            While RsZERO.EOF = False

                ' Under Resume Next a failed field read leaves the previous value in place.
                ' Presetting Karta makes such a failure leave "FFFFFFFF" rather than the previous
                ' card's number.
                Karta = "FFFFFFFF"

                Karta = RsZERO.Fields("NumKarty").Value

                ' The same preset applies to Uprawnienia. The column name is built from the room,
                ' so Ktora "12" reads column L12.
                Uprawnienia = "00000000"

                Uprawnienia = RsZERO.Fields("L" & Ktora).Value

                Autonumer = RsZERO.Fields("Lp").Value

                ' AdrLO and AdrHI split the zero-based card index into low and high bytes. For
                ' example, Lp 300 gives 299, so AdrLO is 43 and AdrHI is 1. Lp 1 gives 0 and 0.
                AdrLO = (Autonumer - 1) Mod 256

                AdrHI = (Autonumer - 1) \ 256

                ' The bar advances by the card's Lp, not by a loop count, so gaps in Lp make it
                ' jump.
                Tasma.Value = Autonumer

                ' Only the first character of TypBR matters here. Any type starting with "E" calls
                ' Co_na_adresie_LAN_X, and every other type calls Co_na_adresie_LAN. The Od*
                ' fields are read right after this call.
                If Mid(TypBR, 1, 1) = "E" Then

                    Co_na_adresie_LAN_X()

                Else

                    Co_na_adresie_LAN()

                End If

                ' From here on Autonumer holds the card's 1-based grid position rather than its Lp.
                Wiersz = Wiersz + 1
                Autonumer = Wiersz

                ' These two settings are reapplied for every card before any row is marked.
                Tabela_Karty.RowsDefaultCellStyle.SelectionBackColor = Color.White
                Tabela_Karty.MultiSelect = True

                ' Only the exact types "C0" and "CD" use this branch: the card number is compared
                ' with Od4A to Od7A and the bit with Od11A. A type that is neither these nor
                ' starts with "E" never marks any row.
                If TypBR = "C0" Or TypBR = "CD" Then

                    ' The comparison is plain string equality, so the card number must match the
                    ' joined Od values exactly in length and case.
                    If Karta = Od4A & Od5A & Od6A & Od7A Then

                        ' Both "0" and "00" are accepted for each gate. Gate n tests character 8 −
                        ' n of the converted Od11A string, so gate 0 tests character 8 and gate 7
                        ' tests character 1.
                        If KtoryGS = "00" Or KtoryGS = "0" Then

                            If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 8, 1) = "1" Then

                                ' Autonumer now holds the row's 1-based grid position, so
                                ' Autonumer − 1 is its index. Selecting and then deselecting
                                ' leaves the row unselected, showing the yellow back colour.
                                Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                Tabela_Karty.Rows(Autonumer - 1).Selected = False

                            End If

                        Else

                            ' For example, KtoryGS "01" or "1" tests character 7.
                            If KtoryGS = "01" Or KtoryGS = "1" Then

                                If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 7, 1) = "1" Then

                                    Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                    Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                    Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                End If

                            Else

                                If KtoryGS = "02" Or KtoryGS = "2" Then

                                    If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 6, 1) = "1" Then

                                        Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                        Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                        Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                    End If

                                Else

                                    ' For example, KtoryGS "03" tests character 5 of the converted
                                    ' string.
                                    If KtoryGS = "03" Or KtoryGS = "3" Then

                                        If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 5, 1) = "1" Then

                                            Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                            Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                            Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                        End If

                                    Else

                                        If KtoryGS = "04" Or KtoryGS = "4" Then

                                            If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 4, 1) = "1" Then

                                                Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                            End If

                                        Else

                                            If KtoryGS = "05" Or KtoryGS = "5" Then

                                                If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 3, 1) = "1" Then

                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                    Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                End If

                                            Else

                                                If KtoryGS = "06" Or KtoryGS = "6" Then

                                                    If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 2, 1) = "1" Then

                                                        Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                        Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                        Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                    End If

                                                Else

                                                    ' A KtoryGS outside 0 to 7 matches no branch, so no
                                                    ' row is marked for any card.
                                                    If KtoryGS = "07" Or KtoryGS = "7" Then

                                                        If Mid(Przeksztalcenie_Hex_na_Bity(Od11A), 1, 1) = "1" Then

                                                            Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                            Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                            Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                Else

                    ' For "E" readers, an 8-character card number is compared with Od6A to Od9A,
                    ' and the gate bit comes from Od16A rather than Od11A.
                    If Mid(TypBR, 1, 1) = "E" And Len(Karta) = 8 Then

                        If Karta = Od6A & Od7A & Od8A & Od9A Then

                            ' Same gate-to-character mapping as the "C0"/"CD" branch: gate n reads
                            ' character 8 − n.
                            If KtoryGS = "00" Or KtoryGS = "0" Then

                                If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 8, 1) = "1" Then

                                    Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                    Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                    Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                End If

                            Else

                                If KtoryGS = "01" Or KtoryGS = "1" Then

                                    If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 7, 1) = "1" Then

                                        Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                        Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                        Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                    End If

                                Else

                                    If KtoryGS = "02" Or KtoryGS = "2" Then

                                        If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 6, 1) = "1" Then

                                            Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                            Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                            Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                        End If

                                    Else

                                        If KtoryGS = "03" Or KtoryGS = "3" Then

                                            If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 5, 1) = "1" Then

                                                Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                            End If

                                        Else

                                            If KtoryGS = "04" Or KtoryGS = "4" Then

                                                If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 4, 1) = "1" Then

                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                    Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                End If

                                            Else

                                                If KtoryGS = "05" Or KtoryGS = "5" Then

                                                    If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 3, 1) = "1" Then

                                                        Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                        Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                        Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                    End If

                                                Else

                                                    If KtoryGS = "06" Or KtoryGS = "6" Then

                                                        If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 2, 1) = "1" Then

                                                            Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                            Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                            Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                        End If

                                                    Else

                                                        If KtoryGS = "07" Or KtoryGS = "7" Then

                                                            If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 1, 1) = "1" Then

                                                                Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                                Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                                Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                            End If

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    Else

                        ' A 14-character card number is compared with the seven fields Od6A to
                        ' Od12A. Cards of any other length under an "E" reader are never marked.
                        If Mid(TypBR, 1, 1) = "E" And Len(Karta) = 14 Then

                            If Karta = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then

                                ' The gate bit again comes from Od16A, with the same 8 − n
                                ' character mapping.
                                If KtoryGS = "00" Or KtoryGS = "0" Then

                                    If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 8, 1) = "1" Then

                                        Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                        Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                        Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                    End If

                                Else

                                    If KtoryGS = "01" Or KtoryGS = "1" Then

                                        If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 7, 1) = "1" Then

                                            Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                            Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                            Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                        End If

                                    Else

                                        If KtoryGS = "02" Or KtoryGS = "2" Then

                                            If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 6, 1) = "1" Then

                                                Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                            End If

                                        Else

                                            If KtoryGS = "03" Or KtoryGS = "3" Then

                                                If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 5, 1) = "1" Then

                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                    Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                End If

                                            Else

                                                If KtoryGS = "04" Or KtoryGS = "4" Then

                                                    If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 4, 1) = "1" Then

                                                        Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                        Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                        Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                    End If

                                                Else

                                                    If KtoryGS = "05" Or KtoryGS = "5" Then

                                                        If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 3, 1) = "1" Then

                                                            Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                            Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                            Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                        End If

                                                    Else

                                                        If KtoryGS = "06" Or KtoryGS = "6" Then

                                                            If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 2, 1) = "1" Then

                                                                Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                                Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                                Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                            End If

                                                        Else

                                                            If KtoryGS = "07" Or KtoryGS = "7" Then

                                                                If Mid(Przeksztalcenie_Hex_na_Bity(Od16A), 1, 1) = "1" Then

                                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = True
                                                                    Tabela_Karty.Rows(Autonumer - 1).DefaultCellStyle.BackColor = Color.Yellow
                                                                    Tabela_Karty.Rows(Autonumer - 1).Selected = False

                                                                End If

                                                            End If

                                                        End If

                                                    End If

                                                End If

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                End If

                ' The loop ends on EOF, so every hotel record gets one LAN call, even when no row
                ' is marked for it.
                RsZERO.MoveNext()

            End While

            RsZERO.Close()

            ' The connection stays open across all three recordsets and is closed only here on the
            ' normal path.
            Polaczenie.Close()

            ' Restoring the sentinels makes the check at the top refuse another run until a room
            ' and gate are chosen again.
            Ktora = "999"
            KtoryGS = "99"

            ' Autonumer gets its reset value too, after serving first as the Lp and then as the
            ' grid position.
            Autonumer = "99999"

            Tasma.Value = 0

            ' Turning multi-select off again leaves the grid in single-selection mode. The yellow
            ' rows stay marked until the next check clears the grid.
            Tabela_Karty.MultiSelect = False

        End If

    End Sub

End Class
End Namespace
