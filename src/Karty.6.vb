' Scans the rows of the Tabela_Pokoje grid for the card chosen on the form and highlights each row
' whose controller holds that card with that row's group bit set. For each row the click handler
' reads the line, GS and controller cells into shared fields. When the line changes, it calls one
' of the LAN reader routines for the card's record. It then compares the returned Od fields with
' KartaNumer and tests the bit picked by GS. Autonumer, KartaNumer, Koniec, the Od fields and the
' controller fields are form-level state shared with those reader calls. The handler locks the
' editing controls while it runs and clears the chosen card when it ends.
Imports ADODB
Namespace Hotel
Partial Public Class Karty
    Inherits System.Windows.Forms.Form



    Private Sub Klawisz_SprawdzenieKarty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_SprawdzenieKarty.Click
        ' Any runtime error resumes at the next statement. An empty cell reads as "", and a line
        ' whose reader call fails is reported and matches no card, so no row is checked against
        ' the previous line's values.
        On Error Resume Next
        ' Bity holds the eight-character bit string from Przeksztalcenie_Hex_na_Bity. The
        ' character tested is 8 minus the GS number, so GS 0 reads the last character and GS 7 the
        ' first; with "00001000" only GS 3 (character 5) selects the row.
        Dim Bity As String
        ' Stara_linia keeps the Linia of the last row read, so the controller is queried only when
        ' Linia changes; rows of one line share a single read only while they sit next to each
        ' other in grid order.
        Dim Stara_linia As Integer
        ' Linia_tab is the grid row index, counting from 0 up to Rows.Count - 1 before the loop
        ' exits.
        Dim Linia_tab As Integer
        Bity = "00000000"
        ' The label is cleared and repainted before the card check, so a refused click also leaves
        ' it empty.
        Numer_pokoju.Text = ""
        Numer_pokoju.Refresh()
        ' MultiSelect lets several matching rows stay highlighted at once, and ClearSelection
        ' drops the highlights left by the previous scan.
        Tabela_Pokoje.MultiSelect = True
        Tabela_Pokoje.ClearSelection()
        ' Only an Autonumer from 1 to 3999 counts as a chosen card. Zero fails, and so does the
        ' 99999 written after the loop, so a card must be picked again before each new scan.
        If (Autonumer > 0) And (Autonumer < 4000) Then
        Else
            MsgBox("Proszę wskazać kartę", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        ' The search frame and editing buttons stay disabled while the loop reads the grid and
        ' shared fields, and are enabled again only after the loop exits.
        Ramka_szukaj.Enabled = False
        Klawisz_Zablokuj_niewazne.Enabled = False
        Klawisz_Zdarzenia.Enabled = False
        Klawisz_Edycja.Enabled = False
        Klawisz_Nowa_pozycja.Enabled = False
        Linia_tab = 0
        ' Starting at 999 forces a controller read on the first row, unless that row's Linia is
        ' itself 999.
        Stara_linia = "999"
        Tasma.Minimum = "0"
        ' The progress bar's Maximum is the row count and its Value grows by one per row, reaching
        ' Maximum on the last row; it is set back to 0 when the rows run out.
        Tasma.Maximum = Tabela_Pokoje.Rows.Count
        Tasma.Value = "0"
        Do
            ' The label is written before the row is read, so it shows the Linia handled on the
            ' previous pass, or 999 left from the last scan.
            Numer_pokoju.Text = "Linia : " & Ktora
            ' DoEvents lets the label and grid repaint and other events run between rows. Koniec
            ' is checked right after it, so a "tak" set during this pause ends the loop before the
            ' next row is touched.
            Application.DoEvents()
            If Koniec = "tak" Then Exit Do

            ' Passing the last row, or an empty grid, ends the scan; an empty grid exits on the
            ' first pass without any controller read.
            If (Linia_tab >= Tabela_Pokoje.Rows.Count) Or (Tabela_Pokoje.Rows.Count = 0) Then
                Tasma.Value = "0"
                Exit Do
            Else
                ' These cells go into shared fields that the reader calls and the card comparisons
                ' below depend on.
                Ktora = Tabela_Pokoje.Rows(Linia_tab).Cells("Linia").Value
                KtoryGS = Tabela_Pokoje.Rows(Linia_tab).Cells("GS").Value
                TypBR = "" & Tabela_Pokoje.Rows(Linia_tab).Cells("Typ_BR").Value
                AdresBR = "" & Tabela_Pokoje.Rows(Linia_tab).Cells("Adres_BR").Value
                PortBR = "" & Tabela_Pokoje.Rows(Linia_tab).Cells("Port_BR").Value
            End If
            ' The read happens only on a change of line; otherwise the Od fields from the earlier
            ' read of the same line are reused for this row.
            If Ktora <> Stara_linia Then
                Stara_linia = Ktora
                ' Autonumer is 1-based and split into a low and high byte of Autonumer - 1. For
                ' example, 300 gives 299, so AdrLO = 43 and AdrHI = 1; 3999 gives AdrLO = 158 and
                ' AdrHI = 15.
                AdrLO = ((Autonumer - 1) Mod 256)
                AdrHI = ((Autonumer - 1) \ 256)
                ' Types starting with "E" take the other call, and their Od fields are laid out
                ' differently below. AdrHI and AdrLO are set just before either call. The card
                ' fields of both layouts are emptied first, as a call stopped by a missing address
                ' or port leaves them as they were.
                Od4A = "" : Od6A = "" : Blad_Odczytu_Danych = "nie"
                If Mid(TypBR, 1, 1) = "E" Then
                    Co_na_adresie_LAN_X()
                Else
                    Co_na_adresie_LAN()
                End If
                ' The flag is set to "nie" just before the call, so a "tak" here comes from this
                ' line's read; the scan still goes on to the next row.
                If Blad_Odczytu_Danych = "tak" Then MsgBox("błąd odczytu danych - linia " & Ktora, MsgBoxStyle.Critical, "Zalvanix")
                Bity = "00000000"
            End If
            ' Progress moves on every row, whether or not a read took place.
            Tasma.Value += 1
            ' Types C0 and CD compare KartaNumer with Od4A to Od7A joined, with no length check on
            ' KartaNumer, and take the group bits from Od11A.
            If TypBR = "C0" Or TypBR = "CD" Then
                Bity = Przeksztalcenie_Hex_na_Bity(Od11A)
                If KartaNumer = Od4A & Od5A & Od6A & Od7A Then
                    ' GS is accepted with or without a leading zero ("03" or "3"). Any value
                    ' outside 0 to 7 falls through every branch and selects nothing.
                    If KtoryGS = "00" Or KtoryGS = "0" Then
                        If (Mid(Bity, 8, 1) = "1") Then
                            Tabela_Pokoje.Rows(Linia_tab).Selected = True
                            ' SelectionBackColor is set on the grid's default row style, so it
                            ' colours every selected row, not only this one.
                            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                        End If
                    Else
                        If KtoryGS = "01" Or KtoryGS = "1" Then
                            If (Mid(Bity, 7, 1) = "1") Then
                                Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                            End If
                        Else
                            If KtoryGS = "02" Or KtoryGS = "2" Then
                                If (Mid(Bity, 6, 1) = "1") Then
                                    Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                End If
                            Else
                                If KtoryGS = "03" Or KtoryGS = "3" Then
                                    If (Mid(Bity, 5, 1) = "1") Then
                                        Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                    End If
                                Else
                                    If KtoryGS = "04" Or KtoryGS = "4" Then
                                        If (Mid(Bity, 4, 1) = "1") Then
                                            Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                        End If
                                    Else
                                        If KtoryGS = "05" Or KtoryGS = "5" Then
                                            If (Mid(Bity, 3, 1) = "1") Then
                                                Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                            End If
                                        Else
                                            If KtoryGS = "06" Or KtoryGS = "6" Then
                                                If (Mid(Bity, 2, 1) = "1") Then
                                                    Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                End If
                                            Else
                                                If KtoryGS = "07" Or KtoryGS = "7" Then
                                                    If (Mid(Bity, 1, 1) = "1") Then
                                                        Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                    End If
                                                Else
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
                ' Types starting with "E" take the group bits from Od16A, and choose the card
                ' layout by the length of KartaNumer. A length of 8 is compared with Od6A to Od9A
                ' joined.
                If Mid(TypBR, 1, 1) = "E" And Len(KartaNumer) = 8 Then

                    Bity = Przeksztalcenie_Hex_na_Bity(Od16A)
                    If KartaNumer = Od6A & Od7A & Od8A & Od9A Then
                        If KtoryGS = "00" Or KtoryGS = "0" Then
                            If (Mid(Bity, 8, 1) = "1") Then
                                Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                            End If
                        Else
                            If KtoryGS = "01" Or KtoryGS = "1" Then
                                If (Mid(Bity, 7, 1) = "1") Then
                                    Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                End If
                            Else
                                If KtoryGS = "02" Or KtoryGS = "2" Then
                                    If (Mid(Bity, 6, 1) = "1") Then
                                        Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                    End If
                                Else
                                    If KtoryGS = "03" Or KtoryGS = "3" Then
                                        If (Mid(Bity, 5, 1) = "1") Then
                                            Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                        End If
                                    Else
                                        If KtoryGS = "04" Or KtoryGS = "4" Then
                                            If (Mid(Bity, 4, 1) = "1") Then
                                                Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                            End If
                                        Else
                                            If KtoryGS = "05" Or KtoryGS = "5" Then
                                                If (Mid(Bity, 3, 1) = "1") Then
                                                    Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                End If
                                            Else
                                                If KtoryGS = "06" Or KtoryGS = "6" Then
                                                    If (Mid(Bity, 2, 1) = "1") Then
                                                        Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                    End If
                                                Else
                                                    If KtoryGS = "07" Or KtoryGS = "7" Then
                                                        If (Mid(Bity, 1, 1) = "1") Then
                                                            Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                        End If
                                                    Else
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

                    ' A length of 14 is compared with Od6A to Od12A joined. An "E" type with any
                    ' other length, or a type that is neither C0, CD nor "E", selects no row.
                    If Mid(TypBR, 1, 1) = "E" And Len(KartaNumer) = 14 Then
                        Bity = Przeksztalcenie_Hex_na_Bity(Od16A)

                        If KartaNumer = Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A Then

                            If KtoryGS = "00" Or KtoryGS = "0" Then
                                If (Mid(Bity, 8, 1) = "1") Then
                                    Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                End If
                            Else
                                If KtoryGS = "01" Or KtoryGS = "1" Then
                                    If (Mid(Bity, 7, 1) = "1") Then
                                        Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                    End If
                                Else
                                    If KtoryGS = "02" Or KtoryGS = "2" Then
                                        If (Mid(Bity, 6, 1) = "1") Then
                                            Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                        End If
                                    Else
                                        If KtoryGS = "03" Or KtoryGS = "3" Then
                                            If (Mid(Bity, 5, 1) = "1") Then
                                                Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                            End If
                                        Else
                                            If KtoryGS = "04" Or KtoryGS = "4" Then
                                                If (Mid(Bity, 4, 1) = "1") Then
                                                    Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                    Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                End If
                                            Else
                                                If KtoryGS = "05" Or KtoryGS = "5" Then
                                                    If (Mid(Bity, 3, 1) = "1") Then
                                                        Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                        Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                    End If
                                                Else
                                                    If KtoryGS = "06" Or KtoryGS = "6" Then
                                                        If (Mid(Bity, 2, 1) = "1") Then
                                                            Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                            Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                        End If
                                                    Else
                                                        If KtoryGS = "07" Or KtoryGS = "7" Then
                                                            If (Mid(Bity, 1, 1) = "1") Then
                                                                Tabela_Pokoje.Rows(Linia_tab).Selected = True
                                                                Tabela_Pokoje.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
                                                            End If
                                                        Else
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


            ' Repainting here makes a new highlight visible during the pause, before the next row
            ' is read.
            Tabela_Pokoje.Refresh()
            Linia_tab += 1
            ' The Sleep(500) pause runs after every row, so scan time grows with the row count.
            ' Clicks are handled only at the DoEvents call at the top of the next pass.
            Sleep(500)
        Loop
        ' The shared fields are reset after the loop. Autonumer 99999 falls outside the accepted
        ' range, so the card must be chosen again, and Koniec goes back to "nie" so the next scan
        ' does not stop on its first pass.
        Ktora = "999"
        KtoryGS = "99"
        Autonumer = "99999"
        Ramka_szukaj.Enabled = True
        Klawisz_Zablokuj_niewazne.Enabled = True
        Klawisz_Zdarzenia.Enabled = True
        Klawisz_Edycja.Enabled = True
        Klawisz_Nowa_pozycja.Enabled = True
        Koniec = "nie"
        Numer_pokoju.Text = ""

    End Sub


End Class
End Namespace
