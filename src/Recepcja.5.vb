' Fills the room grid Tabela_Pokoje from the hotelgate table through ADODB. The query depends on
' the program-kind code in RodzajProgramu_KOD. Each device record expands into up to eight grid
' rows, one per line field Ln0 to Ln7. A record of type E2 adds no rows and instead shows the
' depositor button. The grid is then sorted by room and its room column is locked against header
' sorting.
Imports ADODB

Namespace Hotel
    Partial Public Class Recepcja
        Inherits System.Windows.Forms.Form

        Private Sub Wpisz_pokoje_wszystkie()
            ' With this, any failure, such as the connection not opening, is skipped silently and
            ' the method carries on with whatever was loaded.
            On Error Resume Next
            ' The grid is cleared first so that calling this again does not duplicate rows.
            Tabela_Pokoje.Rows.Clear()
            Dim Polecenie As String = ""
            ' AND binds tighter than OR here, so the Rodzaj filter applies only to E1 records and
            ' the other listed types are taken whatever their Rodzaj. If the code matches none of
            ' the six values, Polecenie stays empty, the open fails silently and the grid remains
            ' empty.
            If RodzajProgramu_KOD = "56" Or RodzajProgramu_KOD = "59" Then
                Polecenie = "SELECT * FROM hotelgate WHERE [Typ] = 'E1' AND [Rodzaj] = '30' OR [Typ] = 'C0' OR [Typ] = 'CD'  OR [Typ] = 'E2' OR [Typ] = 'E3' ORDER by Num"

            ElseIf RodzajProgramu_KOD = "57" Or RodzajProgramu_KOD = "60" Then
                Polecenie = "SELECT * FROM hotelgate WHERE [Typ] = 'E1' AND [Rodzaj] = '31'  OR [Typ] = 'E2' OR [Typ] = 'E3' ORDER by Num"

            ElseIf RodzajProgramu_KOD = "58" Or RodzajProgramu_KOD = "61" Then
                Polecenie = "SELECT * FROM hotelgate WHERE [Typ] = 'E1' ORDER by Num"
            End If
            Dim Połączenie As New ADODB.Connection
            Połączenie.Open(string_bazy)
            Dim rs As New ADODB.Recordset
            rs.ActiveConnection = Połączenie
            rs.Open(Source:=Polecenie, ActiveConnection:=Połączenie, CursorType:=CursorTypeEnum.adOpenStatic, LockType:=LockTypeEnum.adLockOptimistic)
            ' The state test ends the loop at once when rs.Open failed, since the recordset was
            ' never opened.
            Do Until rs.State <> ObjectStateEnum.adStateOpen OrElse rs.EOF
                If rs.Fields("Typ").Value <> "E2" Then
                    ' Joining "a" with & turns a Null or empty field into exactly "a", so a line
                    ' with no name is skipped. A line whose kind is "P" is also skipped. For
                    ' example, Ln0 = "101" with Ln0_rodzaj = "P" gives "aP", and no row is added.
                    If "a" & rs.Fields("Ln0").Value = "a" Or "a" & rs.Fields("Ln0_rodzaj").Value = "aP" Then
                    Else
                        ' The fourth column holds the two-digit line index, "00" to "07", matching
                        ' the Ln field it came from. The record's Num, Typ, Rodzaj, Adres and Port
                        ' are repeated on every line row.
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln0").Value, rs.Fields("Ln0_rodzaj").Value, rs.Fields("Num").Value, "00", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln1").Value = "a" Or "a" & rs.Fields("Ln1_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln1").Value, rs.Fields("Ln1_rodzaj").Value, rs.Fields("Num").Value, "01", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln2").Value = "a" Or "a" & rs.Fields("Ln2_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln2").Value, rs.Fields("Ln2_rodzaj").Value, rs.Fields("Num").Value, "02", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln3").Value = "a" Or "a" & rs.Fields("Ln3_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln3").Value, rs.Fields("Ln3_rodzaj").Value, rs.Fields("Num").Value, "03", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln4").Value = "a" Or "a" & rs.Fields("Ln4_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln4").Value, rs.Fields("Ln4_rodzaj").Value, rs.Fields("Num").Value, "04", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln5").Value = "a" Or "a" & rs.Fields("Ln5_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln5").Value, rs.Fields("Ln5_rodzaj").Value, rs.Fields("Num").Value, "05", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln6").Value = "a" Or "a" & rs.Fields("Ln6_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln6").Value, rs.Fields("Ln6_rodzaj").Value, rs.Fields("Num").Value, "06", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If
                    If "a" & rs.Fields("Ln7").Value = "a" Or "a" & rs.Fields("Ln7_rodzaj").Value = "aP" Then
                    Else
                        Tabela_Pokoje.Rows.Add(rs.Fields("Ln7").Value, rs.Fields("Ln7_rodzaj").Value, rs.Fields("Num").Value, "07", rs.Fields("Typ").Value, rs.Fields("Rodzaj").Value, rs.Fields("Adres").Value, rs.Fields("Port").Value)
                    End If

                Else
                    ' E2 records contribute no grid rows; their presence only makes the depositor
                    ' button visible.
                    Klawisz_depozytor.Visible = True

                End If
                ' Without this step the loop would never reach EOF.
                rs.MoveNext()
            Loop

            rs.Close()
            Połączenie.Close()
            ' Rows are ordered once here by room, and the next line then stops users from
            ' re-sorting by clicking that column's header.
            Tabela_Pokoje.Sort(Tabela_Pokoje.Columns("Pokoj"), System.ComponentModel.ListSortDirection.Ascending)

            Tabela_Pokoje.Columns("Pokoj").SortMode = DataGridViewColumnSortMode.NotSortable

        End Sub
    End Class
End Namespace
