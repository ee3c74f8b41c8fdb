' Lets the user browse and prune an ADO-backed log table, hotelraport, whose records carry
' yyyymmdd date strings. The search handler turns two date pickers and an optional room or card
' filter into a SQL query and fills the TabelaRp grid row by row. A room number is first resolved
' through the hotelgate table into a line and cabin pair. The close handler looks for records at
' least 30 days old and, after a Yes answer, deletes them before closing the form. Every handler
' runs under On Error Resume Next and opens and closes its own connection, so failures are noticed
' only through explicit Err.Number checks.
Imports ADODB

Namespace Hotel
Public Class Archiwum

    Dim Dzis As Date = Date.Now
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    ''' <summary>
    ''' Starts with an empty grid; rows appear only after a search.
    ''' </summary>
    Private Sub Archiwum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        TabelaRp.Rows.Clear()

    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Dim Data_od As String
        Dim Dzien As Date
        Dim sqlString As String
        Dim odp As Integer
        ' The cutoff is 30 days back from now, and records whose Data string is less than or equal
        ' to it count as old.
        Dzien = Date.Now.AddDays(-30)
        ' Builds a yyyymmdd string by adding 100 and taking two characters from the second, e.g.
        ' month 3 gives 103 and then "03", so string comparison in SQL follows date order.
        Data_od = Dzien.Year & Mid(Dzien.Month + 100, 2, 2) & Mid(Dzien.Day + 100, 2, 2)
        Dim czy_archiwum = "nie"
        Dim rs As Recordset

        Dim cn As Connection

        cn = New Connection
        '-------------------------------------------------------
        cn = New Connection
        cn.Open(string_bazy)
        '-------------------------------------------------------
        sqlString = "SELECT * FROM hotelraport WHERE [Data] <= '" & Data_od & "' ORDER BY Lp"
        rs = New Recordset
        rs.ActiveConnection = cn
        rs.Open(sqlString, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' The static cursor makes RecordCount report the actual number of rows found.
        If rs.RecordCount > 0 Then
            czy_archiwum = "tak"
        End If
        rs.Close()
        cn.Close()
        '----------------------------------------------------------
        If czy_archiwum = "tak" Then
            odp = 0
            odp = MsgBox("W archiwum znajdują się zapisy starsze niż 30 dni. Czy chcesz je usunąć?", MsgBoxStyle.YesNo, "Zalvanix")
            ' 6 is the Yes result of a YesNo message box; any other answer leaves the records
            ' untouched.
            If odp = 6 Then
                Dim rs2 As Recordset
                Dim cn2 As Connection
                cn2 = New Connection
                '-------------------------------------------------------
                cn2 = New Connection
                ' Clearing Err here lets the loop below stop at the first failure in opening,
                ' deleting or moving, rather than at an error left over from earlier steps.
                Err.Clear()
                cn2.Open(string_bazy)
                '-------------------------------------------------------
                sqlString = "SELECT * FROM hotelraport WHERE [Data] <= '" & Data_od & "' ORDER BY Lp"
                rs2 = New Recordset
                rs2.ActiveConnection = cn2
                rs2.Open(sqlString, cn2, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                ' Each pass deletes the current row, commits it and steps forward until EOF; the
                ' success message appears only if no error was raised anywhere in the loop.
                While Err.Number = 0 AndAlso rs2.EOF = False
                    rs2.Delete()
                    rs2.Update()
                    rs2.MoveNext()
                End While
                Dim usuniete As Boolean = (Err.Number = 0)
                rs2.Close()
                cn2.Close()
                If usuniete Then
                    MsgBox("Stare zapisy zostały usunięte", 64, "Zalvanix")
                End If
            End If
        End If
        ' The form closes whether or not old records were found or deleted.
        Me.Close()

    End Sub

    Private Sub Klawisz_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Szukaj.Click
        On Error Resume Next
        TabelaRp.Rows.Clear()
        Dim Data_do As Integer
        Dim Data_od As Integer
        Dim Data As Date = Od_dnia.Value
        ' Data_od and Data_do are Integer, so the yyyymmdd strings become numbers and the range
        ' check below is numeric; they turn back into text when concatenated into SQL.
        Data_od = Data.Year & Mid(Data.Month + 100, 2, 2) & Mid(Data.Day + 100, 2, 2)
        Data = Do_dnia.Value
        Data_do = Data.Year & Mid(Data.Month + 100, 2, 2) & Mid(Data.Day + 100, 2, 2)
        If Data_od > Data_do Then
            MsgBox("Niewłaściwy zakres dat", 16, "Zalvanix")
            Exit Sub
        End If


        Dim rs As Recordset

        Dim cn As Connection

        cn = New Connection
        '-------------------------------------------------------
        cn = New Connection
        cn.Open(string_bazy)
        '-------------------------------------------------------
        Dim sqlString As String
        ' Default query filters on the date range only; it stays in use when neither box is filled
        ' or when the room lookup does not find exactly one gate row.
        sqlString = "SELECT * FROM hotelraport WHERE [Data] >= '" & Data_od & "' AND [Data] <= '" & Data_do & "' ORDER BY Lp"
        ' A room number takes priority, and the card number filter applies only when the room box
        ' is empty.
        If Len(txtNumer_pokoju.Text) > 0 Then
            Dim sqlString2 As String
            Dim rs2 As Recordset
            Dim kabina, linia As String
            Dim pokoj As String = Replace(txtNumer_pokoju.Text, "'", "''")
            ' The room text is tested against the eight columns Ln0 to Ln7; quotes are doubled so
            ' the value stays inside the SQL literal, while LIKE wildcards typed by the user still
            ' take effect.
            sqlString2 = "SELECT * FROM hotelgate WHERE [Ln0] LIKE '" & pokoj & "' OR [Ln1] LIKE '" & pokoj & "'OR  [Ln2] LIKE '" & pokoj & "' OR  [Ln3] LIKE '" & pokoj & "' OR  [Ln4] LIKE '" & pokoj & "'OR  [Ln5] LIKE '" & pokoj & "' OR  [Ln6] LIKE '" & pokoj & "' OR  [Ln7] LIKE '" & pokoj & "' ORDER BY Lp"
            rs2 = New Recordset
            rs2.ActiveConnection = cn
            rs2.Open(sqlString2, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' Only a single matching gate row narrows the search; zero or several matches keep the
            ' date-only query.
            If rs2.RecordCount = 1 Then

                ' Placeholders for the case where no column equals the text exactly, which LIKE
                ' wildcards can cause; the GS filter then uses "99".
                kabina = "99"
                linia = "999"
                ' Picks the first of Ln0 to Ln7 whose value equals the typed room exactly, and its
                ' index becomes the cabin compared with GS. Prefixing "" turns a Null field into
                ' an empty string before comparing.
                If "" & rs2.Fields("Ln0").Value = txtNumer_pokoju.Text Then
                    kabina = "0"
                Else
                    If "" & rs2.Fields("Ln1").Value = txtNumer_pokoju.Text Then
                        kabina = "1"
                    Else
                        If "" & rs2.Fields("Ln2").Value = txtNumer_pokoju.Text Then
                            kabina = "2"
                        Else
                            If "" & rs2.Fields("Ln3").Value = txtNumer_pokoju.Text Then
                                kabina = "3"
                            Else
                                If "" & rs2.Fields("Ln4").Value = txtNumer_pokoju.Text Then
                                    kabina = "4"
                                Else
                                    If "" & rs2.Fields("Ln5").Value = txtNumer_pokoju.Text Then
                                        kabina = "5"
                                    Else
                                        If "" & rs2.Fields("Ln6").Value = txtNumer_pokoju.Text Then
                                            kabina = "6"
                                        Else
                                            If "" & rs2.Fields("Ln7").Value = txtNumer_pokoju.Text Then
                                                kabina = "7"
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                linia = rs2.Fields("Num").Value


                ' Single-character line numbers get a leading zero, so a Num of 7 is searched as
                ' "07".
                If Len(linia) = 1 Then
                    linia = "0" & linia
                End If
                sqlString = "SELECT * FROM hotelraport WHERE [Data] >= '" & Data_od & "' AND [Data] <= '" & Data_do & "' AND [Linia] LIKE '" & Replace(linia, "'", "''") & "' AND [GS] LIKE '" & kabina & "'"
            End If
            rs2.Close()
        Else
            If Len(txtNumer_karty.Text) > 0 Then

                sqlString = "SELECT * FROM hotelraport WHERE [Data] >= '" & Data_od & "' AND [Data] <= '" & Data_do & "' AND [NrKarty] LIKE '" & Replace(txtNumer_karty.Text, "'", "''") & "' "
            End If
        End If
        Err.Clear()
        rs = New Recordset
        rs.ActiveConnection = cn
        rs.Open(sqlString, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' Remembers whether the query opened, so the loop below does not read from a recordset
        ' that failed to open.
        Dim otwarty As Boolean = (Err.Number = 0)
        '-------------------------------------------------------
        Dim Lp_wiersza As String
        ' The counter is a string; adding 1 converts it to a number and assigning it back stores
        ' the text again, giving rows numbered 1, 2, 3 and so on.
        Lp_wiersza = "1"
        If rs.RecordCount > 0 Then
            While otwarty AndAlso rs.EOF = False
                ' Three fixed NrKarty values are shown as the labels "wyjście", "alarm" and "PIN",
                ' and any other value is shown as stored. Every row reformats Data from yyyymmdd
                ' to yyyy-mm-dd and turns the first four characters of Godzina into hh:mm.
                If rs.Fields("NrKarty").Value = "00000003" Then
                    TabelaRp.Rows.Add(Lp_wiersza, "wyjście", Mid(rs.Fields("Data").Value, 1, 4) & "-" & Mid(rs.Fields("Data").Value, 5, 2) & "-" & Mid(rs.Fields("Data").Value, 7, 2), Mid(rs.Fields("Godzina").Value, 1, 2) & ":" & Mid(rs.Fields("Godzina").Value, 3, 2), rs.Fields("Linia").Value, rs.Fields("GS").Value)
                Else
                    If rs.Fields("NrKarty").Value = "0000000C" Then
                        TabelaRp.Rows.Add(Lp_wiersza, "alarm", Mid(rs.Fields("Data").Value, 1, 4) & "-" & Mid(rs.Fields("Data").Value, 5, 2) & "-" & Mid(rs.Fields("Data").Value, 7, 2), Mid(rs.Fields("Godzina").Value, 1, 2) & ":" & Mid(rs.Fields("Godzina").Value, 3, 2), rs.Fields("Linia").Value, rs.Fields("GS").Value)
                    Else
                        If rs.Fields("NrKarty").Value = "0000000D" Then
                            TabelaRp.Rows.Add(Lp_wiersza, "PIN", Mid(rs.Fields("Data").Value, 1, 4) & "-" & Mid(rs.Fields("Data").Value, 5, 2) & "-" & Mid(rs.Fields("Data").Value, 7, 2), Mid(rs.Fields("Godzina").Value, 1, 2) & ":" & Mid(rs.Fields("Godzina").Value, 3, 2), rs.Fields("Linia").Value, rs.Fields("GS").Value)
                        Else
                            TabelaRp.Rows.Add(Lp_wiersza, rs.Fields("NrKarty").Value, Mid(rs.Fields("Data").Value, 1, 4) & "-" & Mid(rs.Fields("Data").Value, 5, 2) & "-" & Mid(rs.Fields("Data").Value, 7, 2), Mid(rs.Fields("Godzina").Value, 1, 2) & ":" & Mid(rs.Fields("Godzina").Value, 3, 2), rs.Fields("Linia").Value, rs.Fields("GS").Value)
                        End If
                    End If
                End If

                Lp_wiersza = Lp_wiersza + 1
                rs.MoveNext()
            End While
        Else
            ' Shown when the query returns no rows for the chosen range and filter.
            MsgBox("Brak zapisów", 64, "Zalvanix")

        End If
        rs.Close()

        cn.Close()
        '-------------------------------------------------------

    End Sub
End Class
End Namespace
