' Loads one controller's record when a row of the Kontrolery grid is clicked, runs the LAN line
' test on it, and fills the configuration panel for the device type the test reports. The handler
' first clears the form-level fields it shares with the test: the numeric Od fields, Od1A to
' Od18A, the BR fields, and the Nazwa and Rodzaj fields. It then reads the hotelgate row whose Num
' equals the grid's Linia value and calls Test_linii_LAN_NOWY. Afterwards it reads Od1A to decide
' the row status, stores Od2A as Typ, and picks one of four frames by Od2A. Each control and field
' set here stays set until the next click resets it.
Imports System.IO.Ports

Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in one pass on the form's thread. The database reads, the line test and both Sleep
    ''' pauses all run before the grid is enabled again.
    ''' </summary>
    Private Sub Kontrolery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Kontrolery.Click
        ' Resume Next skips any statement that fails and goes on with the next one. A failed
        ' assignment therefore leaves its variable at the value given in the reset below, rather
        ' than stopping the load.
        On Error Resume Next

        Polecenie = "nic"
        ' All four device frames are hidden first, so after this click at most one of them is
        ' shown, by the branch that matches Od2A.
        Frame2400.Visible = False
        Frame2400H.Visible = False
        Frame2400S.Visible = False
        Frame2430.Visible = False

        ' Ktora starts at 999, which is outside the 0 to 200 range checked below. Tasma is set to
        ' 0 here and again before the grid is re-enabled.
        Ktora = "999"
        Tasma.Value = 0
        ' A disabled grid raises no Click, so a second load cannot start while this one runs. It
        ' is re-enabled after the one-second pause at the end, or when the address is missing.
        Kontrolery.Enabled = False

        ' wyczyszczenie pol

        Kontrolery.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Kontrolery.Refresh()

        ' The Od fields and Od1A to Od18A are read again after the line test. Clearing them here
        ' keeps values from the previously clicked controller out of this one.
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

        Klawisz_Zmien_IP.Visible = True

        Ktora = "999"
        ' If a field read from the database fails, these placeholders remain. For example,
        ' Nazwa_urzadzenia would then show XX as the device name.
        AdresBR = "XX"
        PortBR = ""
        NazwaBR = "XX"
        StatusBR = "XX"
        TypBR = "XX"
        RodzajBR = "XX"
        Nazwa0 = ""
        Nazwa1 = ""
        Nazwa2 = ""
        Nazwa3 = ""
        Nazwa4 = ""
        Nazwa5 = ""
        Nazwa6 = ""
        Nazwa7 = ""
        Nazwa00 = ""
        Nazwa11 = ""
        Nazwa22 = ""
        Nazwa33 = ""
        Nazwa44 = ""
        Nazwa55 = ""
        Nazwa66 = ""
        Nazwa77 = ""
        Rodzaj_0 = ""
        Rodzaj_1 = ""
        Rodzaj_2 = ""
        Rodzaj_3 = ""
        Rodzaj_4 = ""
        Rodzaj_5 = ""
        Rodzaj_6 = ""
        Rodzaj_7 = ""

        Me.Refresh()

        ' The Linia value is used both for the range check and as the Num in the query.
        Ktora = Kontrolery.CurrentRow.Cells("Linia").Value
        ' If the Linia cell cannot be read, Ktora keeps 999 from the reset and fails this check.
        ' The method then goes straight to the final pause and re-enables the grid, touching
        ' neither the database nor the panel.
        If Ktora >= 0 And Ktora <= 200 Then
            Dim DB_Hotel As New ADODB.Connection
            Dim RS_Hotel As ADODB.Recordset
            Dim SQL_Hotel As String
            ' The connection stays open through the line test. It is closed either in the
            ' missing-address exit or after the status write below.
            DB_Hotel.Open(string_bazy)

            ' LIKE without a wildcard matches the whole Num value only, so for Ktora 1 it does not
            ' match Num values such as 12 or 150. The fields are read from the first row returned.
            SQL_Hotel = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "

            RS_Hotel = New ADODB.Recordset
            RS_Hotel.ActiveConnection = DB_Hotel
            ' In ADO, cursor type 3 is a static cursor and lock type 3 is optimistic locking. This
            ' lets the Port and Typ fields be written back through Update on the same recordset.
            RS_Hotel.Open(SQL_Hotel, DB_Hotel, 3, 3)
            ' If no row matches, the field reads fail. Under Resume Next each variable then keeps
            ' its reset value, so AdresBR stays XX and still passes the non-empty address check
            ' below.
            AdresBR = RS_Hotel.Fields("Adres").Value
            PortBR = RS_Hotel.Fields("Port").Value
            NazwaBR = RS_Hotel.Fields("Nazwa").Value
            StatusBR = RS_Hotel.Fields("Status").Value
            TypBR = RS_Hotel.Fields("Typ").Value
            RodzajBR = RS_Hotel.Fields("Rodzaj").Value
            Nazwa0 = RS_Hotel.Fields("Ln0").Value
            Nazwa1 = RS_Hotel.Fields("Ln1").Value
            Nazwa2 = RS_Hotel.Fields("Ln2").Value
            Nazwa3 = RS_Hotel.Fields("Ln3").Value
            Nazwa4 = RS_Hotel.Fields("Ln4").Value
            Nazwa5 = RS_Hotel.Fields("Ln5").Value
            Nazwa6 = RS_Hotel.Fields("Ln6").Value
            Nazwa7 = RS_Hotel.Fields("Ln7").Value
            Nazwa00 = RS_Hotel.Fields("Ln00").Value
            Nazwa11 = RS_Hotel.Fields("Ln11").Value
            Nazwa22 = RS_Hotel.Fields("Ln22").Value
            Nazwa33 = RS_Hotel.Fields("Ln33").Value
            Nazwa44 = RS_Hotel.Fields("Ln44").Value
            Nazwa55 = RS_Hotel.Fields("Ln55").Value
            Nazwa66 = RS_Hotel.Fields("Ln66").Value
            Nazwa77 = RS_Hotel.Fields("Ln77").Value
            Rodzaj_0 = RS_Hotel.Fields("Ln0_rodzaj").Value
            Rodzaj_1 = RS_Hotel.Fields("Ln1_rodzaj").Value
            Rodzaj_2 = RS_Hotel.Fields("Ln2_rodzaj").Value
            Rodzaj_3 = RS_Hotel.Fields("Ln3_rodzaj").Value
            Rodzaj_4 = RS_Hotel.Fields("Ln4_rodzaj").Value
            Rodzaj_5 = RS_Hotel.Fields("Ln5_rodzaj").Value
            Rodzaj_6 = RS_Hotel.Fields("Ln6_rodzaj").Value
            Rodzaj_7 = RS_Hotel.Fields("Ln7_rodzaj").Value

            ' An empty port is written back to the row as 1007 and also used at once, so later
            ' clicks on the same controller find it already set.
            If Len(PortBR) = 0 Then
                RS_Hotel.Fields("Port").Value = "1007"
                RS_Hotel.Update()
                PortBR = "1007"
            End If

            ' Only the recordset is closed here. The connection is reused for the second write
            ' after the test.
            RS_Hotel.Close()

            Nazwa_urzadzenia.Text = NazwaBR
            Nazwa_urzadzenia.Refresh()

            ' Od2A is set to XX just before the test. If the test leaves it unchanged, XX matches
            ' none of the device branches below, and the final else clears the row's cells.
            Od2A = "XX"

            KodIP.Text = AdresBR
            KodPort.Text = PortBR
            ' KodIP and KodPort are filled before Test_linii_LAN_NOWY is called. The test runs
            ' only when the address box is not empty.
            If Len(KodIP.Text) > 0 Then
                Test_linii_LAN_NOWY()
            Else
                ' This exit closes the connection and re-enables the grid itself. It skips the
                ' final Tasma reset and the one-second pause.
                MsgBox("Proszę wpisać adres IP", vbCritical, "Zalvanix")
                DB_Hotel.Close()
                Kontrolery.Enabled = True
                Exit Sub
            End If

            ' Od1A equal to EB is the only result treated as success. Data is built from 20
            ' followed by Od6A, then Od7A and Od8A joined with dashes, and Godzina from Od9A and
            ' Od10A. In the E1 branch, Od6A and Od7A are also decoded as bit masks and Od8A is
            ' compared with 55.
            If Od1A = "EB" Then
                Kontrolery.CurrentRow.Cells("Status").Value = "OK"
                Kontrolery.CurrentRow.Cells("Data").Value = "20" & Od6A & "-" & Od7A & "-" & Od8A
                Kontrolery.CurrentRow.Cells("Godzina").Value = Od9A & ":" & Od10A
                ' The record is reopened with the same query to clear Status and store Od2A
                ' in Typ. Typ receives Od2A as returned, including values that no branch below
                ' recognises.
                SQL_Hotel = "SELECT * FROM hotelgate WHERE [Num] LIKE '" & Ktora & "' "
                RS_Hotel = New ADODB.Recordset
                RS_Hotel.ActiveConnection = DB_Hotel
                RS_Hotel.Open(SQL_Hotel, DB_Hotel, 3, 3)
                RS_Hotel.Fields("Status").Value = ""
                RS_Hotel.Fields("Typ").Value = Od2A
                RS_Hotel.Update()
                RS_Hotel.Close()
            Else
                ' On any other Od1A the four cells of the row are cleared. The database row is not
                ' written.
                Kontrolery.CurrentRow.Cells("Status").Value = ""
                Kontrolery.CurrentRow.Cells("Data").Value = ""
                Kontrolery.CurrentRow.Cells("Godzina").Value = ""
                Kontrolery.CurrentRow.Cells("Urzadzenie").Value = ""
            End If

            ' The connection is closed before the panel is built. TypBR goes back to XX, so after
            ' this point it holds a type only when a branch below recognises Od2A.
            DB_Hotel.Close()
            Nazwa_urzadzenia.Text = NazwaBR
            Nazwa_urzadzenia.Refresh()
            TypBR = "XX"

            ' interface  DS2400'
            If (Od2A = "C0" Or Od2A = "CD") Then

                KodPort.Text = "1007"
                KodPort.Enabled = False
                Frame2400.Visible = True
                Frame2400.Size = New Point(300, 642)
                Frame2400.Location = New Point(526, 117)
                If Od2A = "C0" Then
                    TypBR = "C0"
                    Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2400"
                    Frame2400.Text = "DS-2400"
                ElseIf Od2A = "CD" Then
                    TypBR = "CD"
                    Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2400A"
                    Frame2400.Text = "DS-2400A"
                End If

                DS2400_czas_zwarcia.Items.Clear()
                ' The short-circuit time list is refilled with 1 to 7 on every click. In this
                ' branch the value shown comes from Od11, while the E-series branches use Od5.
                For i As Integer = 1 To 7
                    DS2400_czas_zwarcia.Items.Add(i)
                Next i
                DS2400_czas_zwarcia.Text = Od11
                DS2400Ln0.Text = Nazwa0
                DS2400Ln1.Text = Nazwa1
                DS2400Ln2.Text = Nazwa2
                DS2400Ln3.Text = Nazwa3
                DS2400Ln4.Text = Nazwa4
                DS2400Ln5.Text = Nazwa5
                DS2400Ln6.Text = Nazwa6
                DS2400Ln7.Text = Nazwa7
                DS2400Ln00.Text = Nazwa00
                DS2400Ln11.Text = Nazwa11
                DS2400Ln22.Text = Nazwa22
                DS2400Ln33.Text = Nazwa33
                DS2400Ln44.Text = Nazwa44
                DS2400Ln55.Text = Nazwa55
                DS2400Ln66.Text = Nazwa66
                DS2400Ln77.Text = Nazwa77
                Me.Refresh()

            ElseIf Od2A = "E1" Then
                TypBR = "E1"

                Dim minuty As String
                minuty = Od4A
                Frame2400H.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                ' Variant 30, shown as DS-2400B, hides the alarm, temperature and line-kind
                ' controls. It narrows each line to 280 and the frame to 300, and reduces every
                ' line-kind list to X only.
                If Od4A = "30" Then
                    RodzajBR = "30"
                    KodPort.Text = "1007"
                    KodPort.Enabled = False

                    DS2400HAla0.Visible = False
                    DS2400HAla1.Visible = False
                    DS2400HAla2.Visible = False
                    DS2400HAla3.Visible = False
                    DS2400HAla4.Visible = False
                    DS2400HAla5.Visible = False
                    DS2400HAla6.Visible = False
                    DS2400HAla7.Visible = False

                    DS2400HTem0.Visible = False
                    DS2400HTem1.Visible = False
                    DS2400HTem2.Visible = False
                    DS2400HTem3.Visible = False
                    DS2400HTem4.Visible = False
                    DS2400HTem5.Visible = False
                    DS2400HTem6.Visible = False
                    DS2400HTem7.Visible = False

                    DS2400HLn0_rodzaj.Visible = False
                    napis_rodzaj_0.Visible = False
                    DS2400HLn1_rodzaj.Visible = False
                    napis_rodzaj_1.Visible = False
                    DS2400HLn2_rodzaj.Visible = False
                    napis_rodzaj_2.Visible = False
                    DS2400HLn3_rodzaj.Visible = False
                    napis_rodzaj_3.Visible = False
                    DS2400HLn4_rodzaj.Visible = False
                    napis_rodzaj_4.Visible = False
                    DS2400HLn5_rodzaj.Visible = False
                    napis_rodzaj_5.Visible = False
                    DS2400HLn6_rodzaj.Visible = False
                    napis_rodzaj_6.Visible = False
                    DS2400HLn7_rodzaj.Visible = False
                    napis_rodzaj_7.Visible = False

                    DS2400H_L0.Size = New Point(280, 45)
                    DS2400H_L1.Size = New Point(280, 45)
                    DS2400H_L2.Size = New Point(280, 45)
                    DS2400H_L3.Size = New Point(280, 45)
                    DS2400H_L4.Size = New Point(280, 45)
                    DS2400H_L5.Size = New Point(280, 45)
                    DS2400H_L6.Size = New Point(280, 45)
                    DS2400H_L7.Size = New Point(280, 45)

                    Frame2400H.Size = New Point(300, 642)

                    DS2400HLn0_rodzaj.Items.Clear()
                    DS2400HLn0_rodzaj.Items.Add("X")
                    DS2400HLn0_rodzaj.Text = "X"
                    DS2400HLn1_rodzaj.Items.Clear()
                    DS2400HLn1_rodzaj.Items.Add("X")
                    DS2400HLn1_rodzaj.Text = "X"
                    DS2400HLn2_rodzaj.Items.Clear()
                    DS2400HLn2_rodzaj.Items.Add("X")
                    DS2400HLn2_rodzaj.Text = "X"
                    DS2400HLn3_rodzaj.Items.Clear()
                    DS2400HLn3_rodzaj.Items.Add("X")
                    DS2400HLn3_rodzaj.Text = "X"
                    DS2400HLn4_rodzaj.Items.Clear()
                    DS2400HLn4_rodzaj.Items.Add("X")
                    DS2400HLn4_rodzaj.Text = "X"
                    DS2400HLn5_rodzaj.Items.Clear()
                    DS2400HLn5_rodzaj.Items.Add("X")
                    DS2400HLn5_rodzaj.Text = "X"
                    DS2400HLn6_rodzaj.Items.Clear()
                    DS2400HLn6_rodzaj.Items.Add("X")
                    DS2400HLn6_rodzaj.Text = "X"
                    DS2400HLn7_rodzaj.Items.Clear()
                    DS2400HLn7_rodzaj.Items.Add("X")
                    DS2400HLn7_rodzaj.Text = "X"

                    DS2400H_kasowanie_PIN.Visible = False

                    Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2400B"
                ElseIf Od4A = "31" Then
                    RodzajBR = "31"
                    KodPort.Text = "1007"
                    KodPort.Enabled = False

                    DS2400HAla0.Visible = True
                    DS2400HAla1.Visible = True
                    DS2400HAla2.Visible = True
                    DS2400HAla3.Visible = True
                    DS2400HAla4.Visible = True
                    DS2400HAla5.Visible = True
                    DS2400HAla6.Visible = True
                    DS2400HAla7.Visible = True
                    DS2400HTem0.Visible = True
                    DS2400HTem1.Visible = True
                    DS2400HTem2.Visible = True
                    DS2400HTem3.Visible = True
                    DS2400HTem4.Visible = True
                    DS2400HTem5.Visible = True
                    DS2400HTem6.Visible = True
                    DS2400HTem7.Visible = True
                    DS2400HLn0_rodzaj.Visible = True
                    napis_rodzaj_0.Visible = True
                    DS2400HLn1_rodzaj.Visible = True
                    napis_rodzaj_1.Visible = True
                    DS2400HLn2_rodzaj.Visible = True
                    napis_rodzaj_2.Visible = True
                    DS2400HLn3_rodzaj.Visible = True
                    napis_rodzaj_3.Visible = True
                    DS2400HLn4_rodzaj.Visible = True
                    napis_rodzaj_4.Visible = True
                    DS2400HLn5_rodzaj.Visible = True
                    napis_rodzaj_5.Visible = True
                    DS2400HLn6_rodzaj.Visible = True
                    napis_rodzaj_6.Visible = True
                    DS2400HLn7_rodzaj.Visible = True
                    napis_rodzaj_7.Visible = True
                    DS2400H_L0.Size = New Point(406, 45)
                    DS2400H_L1.Size = New Point(406, 45)
                    DS2400H_L2.Size = New Point(406, 45)
                    DS2400H_L3.Size = New Point(406, 45)
                    DS2400H_L4.Size = New Point(406, 45)
                    DS2400H_L5.Size = New Point(406, 45)
                    DS2400H_L6.Size = New Point(406, 45)
                    DS2400H_L7.Size = New Point(406, 45)
                    Frame2400H.Size = New Point(414, 642)
                    DS2400HLn0_rodzaj.Items.Clear()
                    DS2400HLn0_rodzaj.Items.Add("X")
                    DS2400HLn0_rodzaj.Items.Add("P")
                    DS2400HLn0_rodzaj.Items.Add("1")
                    DS2400HLn1_rodzaj.Items.Clear()
                    DS2400HLn1_rodzaj.Items.Add("X")
                    DS2400HLn1_rodzaj.Items.Add("P")
                    DS2400HLn1_rodzaj.Items.Add("1")
                    DS2400HLn2_rodzaj.Items.Clear()
                    DS2400HLn2_rodzaj.Items.Add("X")
                    DS2400HLn2_rodzaj.Items.Add("P")
                    DS2400HLn2_rodzaj.Items.Add("1")
                    DS2400HLn3_rodzaj.Items.Clear()
                    DS2400HLn3_rodzaj.Items.Add("X")
                    DS2400HLn3_rodzaj.Items.Add("P")
                    DS2400HLn3_rodzaj.Items.Add("1")
                    DS2400HLn4_rodzaj.Items.Clear()
                    DS2400HLn4_rodzaj.Items.Add("X")
                    DS2400HLn4_rodzaj.Items.Add("P")
                    DS2400HLn4_rodzaj.Items.Add("1")
                    DS2400HLn5_rodzaj.Items.Clear()
                    DS2400HLn5_rodzaj.Items.Add("X")
                    DS2400HLn5_rodzaj.Items.Add("P")
                    DS2400HLn5_rodzaj.Items.Add("1")
                    DS2400HLn6_rodzaj.Items.Clear()
                    DS2400HLn6_rodzaj.Items.Add("X")
                    DS2400HLn6_rodzaj.Items.Add("P")
                    DS2400HLn6_rodzaj.Items.Add("1")
                    DS2400HLn7_rodzaj.Items.Clear()
                    DS2400HLn7_rodzaj.Items.Add("X")
                    DS2400HLn7_rodzaj.Items.Add("P")
                    DS2400HLn7_rodzaj.Items.Add("1")
                    DS2400H_kasowanie_PIN.Visible = False
                    Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2400L"
                ElseIf (Od4A = "32") Then
                    temp_min.Text = ""
                    RodzajBR = "32"
                    KodPort.Enabled = True

                    DS2400HAla0.Visible = True
                    DS2400HAla1.Visible = True
                    DS2400HAla2.Visible = True
                    DS2400HAla3.Visible = True
                    DS2400HAla4.Visible = True
                    DS2400HAla5.Visible = True
                    DS2400HAla6.Visible = True
                    DS2400HAla7.Visible = True
                    DS2400HTem0.Visible = True
                    DS2400HTem1.Visible = True
                    DS2400HTem2.Visible = True
                    DS2400HTem3.Visible = True
                    DS2400HTem4.Visible = True
                    DS2400HTem5.Visible = True
                    DS2400HTem6.Visible = True
                    DS2400HTem7.Visible = True
                    DS2400HLn0_rodzaj.Visible = True
                    napis_rodzaj_0.Visible = True
                    DS2400HLn1_rodzaj.Visible = True
                    napis_rodzaj_1.Visible = True
                    DS2400HLn2_rodzaj.Visible = True
                    napis_rodzaj_2.Visible = True
                    DS2400HLn3_rodzaj.Visible = True
                    napis_rodzaj_3.Visible = True
                    DS2400HLn4_rodzaj.Visible = True
                    napis_rodzaj_4.Visible = True
                    DS2400HLn5_rodzaj.Visible = True
                    napis_rodzaj_5.Visible = True
                    DS2400HLn6_rodzaj.Visible = True
                    napis_rodzaj_6.Visible = True
                    DS2400HLn7_rodzaj.Visible = True
                    napis_rodzaj_7.Visible = True
                    DS2400H_L0.Size = New Point(406, 45)
                    DS2400H_L1.Size = New Point(406, 45)
                    DS2400H_L2.Size = New Point(406, 45)
                    DS2400H_L3.Size = New Point(406, 45)
                    DS2400H_L4.Size = New Point(406, 45)
                    DS2400H_L5.Size = New Point(406, 45)
                    DS2400H_L6.Size = New Point(406, 45)
                    DS2400H_L7.Size = New Point(406, 45)
                    Frame2400H.Size = New Point(414, 642)
                    DS2400HLn0_rodzaj.Items.Clear()
                    DS2400HLn0_rodzaj.Items.Add("X")
                    DS2400HLn0_rodzaj.Items.Add("P")
                    DS2400HLn0_rodzaj.Items.Add("W")
                    DS2400HLn0_rodzaj.Items.Add("1")
                    DS2400HLn1_rodzaj.Items.Clear()
                    DS2400HLn1_rodzaj.Items.Add("X")
                    DS2400HLn1_rodzaj.Items.Add("P")
                    DS2400HLn1_rodzaj.Items.Add("1")
                    DS2400HLn2_rodzaj.Items.Clear()
                    DS2400HLn2_rodzaj.Items.Add("X")
                    DS2400HLn2_rodzaj.Items.Add("P")
                    DS2400HLn2_rodzaj.Items.Add("1")
                    DS2400HLn3_rodzaj.Items.Clear()
                    DS2400HLn3_rodzaj.Items.Add("X")
                    DS2400HLn3_rodzaj.Items.Add("P")
                    DS2400HLn3_rodzaj.Items.Add("1")
                    DS2400HLn4_rodzaj.Items.Clear()
                    DS2400HLn4_rodzaj.Items.Add("X")
                    DS2400HLn4_rodzaj.Items.Add("P")
                    DS2400HLn4_rodzaj.Items.Add("1")
                    DS2400HLn5_rodzaj.Items.Clear()
                    DS2400HLn5_rodzaj.Items.Add("X")
                    DS2400HLn5_rodzaj.Items.Add("P")
                    DS2400HLn5_rodzaj.Items.Add("1")
                    DS2400HLn6_rodzaj.Items.Clear()
                    DS2400HLn6_rodzaj.Items.Add("X")
                    DS2400HLn6_rodzaj.Items.Add("P")
                    DS2400HLn6_rodzaj.Items.Add("1")
                    DS2400HLn7_rodzaj.Items.Clear()
                    DS2400HLn7_rodzaj.Items.Add("X")
                    DS2400HLn7_rodzaj.Items.Add("P")
                    DS2400HLn7_rodzaj.Items.Add("1")
                    DS2400H_kasowanie_PIN.Visible = True
                    Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2400H"
                End If

                ' For an Od4A other than 30, 31 or 32, none of the layout above runs. The frame
                ' then keeps the layout from an earlier click, and RodzajBR keeps the database
                ' value. Sprawdz_parametry_uzytkownika_X is called after TypBR and RodzajBR have
                ' their values for this click.
                Sprawdz_parametry_uzytkownika_X()

                Frame2400H.Visible = True

                Me.Refresh()

                Frame2400H.Location = New Point(526, 117)
                DS2400H_czas_zwarcia.Items.Clear()
                For i As Integer = 1 To 7
                    DS2400H_czas_zwarcia.Items.Add(i)
                Next i
                ' Od5 supplies the short-circuit time for every E-series frame.
                DS2400H_czas_zwarcia.Text = Od5
                Dim Bity0 As String
                Bity0 = ""
                DS2400HTem7.Checked = False
                DS2400HTem6.Checked = False
                DS2400HTem5.Checked = False
                DS2400HTem4.Checked = False
                DS2400HTem3.Checked = False
                DS2400HTem2.Checked = False
                DS2400HTem1.Checked = False
                DS2400HTem0.Checked = False
                ' Od6A is passed to Przeksztalcenie_Hex_na_Bity, and the characters of the
                ' returned string are mapped in reverse order. Character 1 drives Tem7 and
                ' character 8 drives Tem0, so a result such as 10000001 checks only Tem7 and Tem0.
                ' A shorter result leaves the missing positions unchecked, because Mid returns an
                ' empty string there.
                Bity0 = Przeksztalcenie_Hex_na_Bity(Od6A)
                If Mid(Bity0, 1, 1) = "1" Then
                    DS2400HTem7.Checked = True
                End If
                If Mid(Bity0, 2, 1) = "1" Then
                    DS2400HTem6.Checked = True
                End If
                If Mid(Bity0, 3, 1) = "1" Then
                    DS2400HTem5.Checked = True
                End If
                If Mid(Bity0, 4, 1) = "1" Then
                    DS2400HTem4.Checked = True
                End If
                If Mid(Bity0, 5, 1) = "1" Then
                    DS2400HTem3.Checked = True
                End If
                If Mid(Bity0, 6, 1) = "1" Then
                    DS2400HTem2.Checked = True
                End If
                If Mid(Bity0, 7, 1) = "1" Then
                    DS2400HTem1.Checked = True
                End If
                If Mid(Bity0, 8, 1) = "1" Then
                    DS2400HTem0.Checked = True
                End If

                Dim Bity1 As String
                Bity1 = ""

                DS2400HAla7.Checked = False
                DS2400HAla6.Checked = False
                DS2400HAla5.Checked = False
                DS2400HAla4.Checked = False
                DS2400HAla3.Checked = False
                DS2400HAla2.Checked = False
                DS2400HAla1.Checked = False
                DS2400HAla0.Checked = False
                ' Od7A drives the alarm boxes with the same reversed mapping, from character 1 for
                ' Ala7 to character 8 for Ala0.
                Bity1 = Przeksztalcenie_Hex_na_Bity(Od7A)
                If Mid(Bity1, 1, 1) = "1" Then
                    DS2400HAla7.Checked = True
                End If
                If Mid(Bity1, 2, 1) = "1" Then
                    DS2400HAla6.Checked = True
                End If
                If Mid(Bity1, 3, 1) = "1" Then
                    DS2400HAla5.Checked = True
                End If
                If Mid(Bity1, 4, 1) = "1" Then
                    DS2400HAla4.Checked = True
                End If
                If Mid(Bity1, 5, 1) = "1" Then
                    DS2400HAla3.Checked = True
                End If
                If Mid(Bity1, 6, 1) = "1" Then
                    DS2400HAla2.Checked = True
                End If
                If Mid(Bity1, 7, 1) = "1" Then
                    DS2400HAla1.Checked = True
                End If
                If Mid(Bity1, 8, 1) = "1" Then
                    DS2400HAla0.Checked = True
                End If

                If Od8A = "55" Then
                    DS2400HLn0_rodzaj.Text = "W"
                    DS2400HAla0.Checked = False
                    DS2400HAla0.Visible = False
                End If

                DS2400HLn0.Text = Nazwa0
                DS2400HLn1.Text = Nazwa1
                DS2400HLn2.Text = Nazwa2
                DS2400HLn3.Text = Nazwa3
                DS2400HLn4.Text = Nazwa4
                DS2400HLn5.Text = Nazwa5
                DS2400HLn6.Text = Nazwa6
                DS2400HLn7.Text = Nazwa7
                DS2400HLn00.Text = Nazwa00
                DS2400HLn11.Text = Nazwa11
                DS2400HLn22.Text = Nazwa22
                DS2400HLn33.Text = Nazwa33
                DS2400HLn44.Text = Nazwa44
                DS2400HLn55.Text = Nazwa55
                DS2400HLn66.Text = Nazwa66
                DS2400HLn77.Text = Nazwa77
                If Od8A <> "55" Then
                    DS2400HLn0_rodzaj.Text = Rodzaj_0
                End If
                DS2400HLn1_rodzaj.Text = Rodzaj_1
                DS2400HLn2_rodzaj.Text = Rodzaj_2
                DS2400HLn3_rodzaj.Text = Rodzaj_3
                DS2400HLn4_rodzaj.Text = Rodzaj_4
                DS2400HLn5_rodzaj.Text = Rodzaj_5
                DS2400HLn6_rodzaj.Text = Rodzaj_6
                DS2400HLn7_rodzaj.Text = Rodzaj_7
                Me.Refresh()
                ' temp_min is filled only after the frame has been drawn and a half-second pause
                ' has passed. Its value is converted by Hex_Dec from the same Od4A that chose the
                ' variant.
                Sleep(500)
                temp_min.Text = Hex_Dec(Od4A)
                Me.Refresh()

                'interface   DS2400S'

            ElseIf (Od2A = "E2") Then
                ' For E2 the kind is fixed at 30 and the port stays editable, keeping the value
                ' loaded from the database. Only four line names are shown, and no alarm or
                ' temperature boxes are set.
                TypBR = "E2"

                RodzajBR = "30"
                KodPort.Enabled = True
                Dim minuty As String
                minuty = Od4A
                Frame2400S.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                Sprawdz_parametry_uzytkownika_X()
                Frame2400S.Visible = True
                Frame2400S.Size = New Point(300, 642)
                Frame2400S.Location = New Point(526, 117)
                Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2400S"


                DS2400S_czas_zwarcia.Items.Clear()
                For i As Integer = 1 To 7
                    DS2400S_czas_zwarcia.Items.Add(i)
                Next i
                DS2400SLn0.Text = Nazwa0
                DS2400SLn1.Text = Nazwa1
                DS2400SLn2.Text = Nazwa2
                DS2400SLn3.Text = Nazwa3
                DS2400S_czas_zwarcia.Text = Od5
                Me.Refresh()

            ElseIf (Od2A = "E3") Then
                ' For E3 the kind is also fixed at 30, but the port is locked at 1007, and all
                ' eight line names are shown in Frame2430.
                TypBR = "E3"

                RodzajBR = "30"
                KodPort.Text = "1007"
                KodPort.Enabled = False
                Dim minuty As String
                minuty = Od4A
                Frame2430.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                Sprawdz_parametry_uzytkownika_X()
                Frame2430.Visible = True
                Frame2430.Size = New Point(300, 642)
                Frame2430.Location = New Point(526, 117)
                Kontrolery.CurrentRow.Cells("Urzadzenie").Value = "DS-2430"


                DS2430_czas_zwarcia.Items.Clear()
                For i As Integer = 1 To 7
                    DS2430_czas_zwarcia.Items.Add(i)
                Next i
                DS2430Ln0.Text = Nazwa0
                DS2430Ln1.Text = Nazwa1
                DS2430Ln2.Text = Nazwa2
                DS2430Ln3.Text = Nazwa3
                DS2430Ln4.Text = Nazwa4
                DS2430Ln5.Text = Nazwa5
                DS2430Ln6.Text = Nazwa6
                DS2430Ln7.Text = Nazwa7
                DS2430_czas_zwarcia.Text = Od5
                Me.Refresh()
            Else
                ' jesli nie zostanie nic rozpoznane
                Kontrolery.CurrentRow.Cells("Status").Value = ""
                ' This branch also clears an OK status written above when the test returned EB but
                ' an Od2A no branch handles. The database Typ field still keeps that Od2A.
                Kontrolery.CurrentRow.Cells("Data").Value = ""
                Kontrolery.CurrentRow.Cells("Godzina").Value = ""
                Kontrolery.CurrentRow.Cells("Urzadzenie").Value = ""
            End If
        End If


        ' Both in-range and out-of-range rows end here. The grid becomes clickable again only
        ' after the pause.
        Tasma.Value = 0
        Me.Refresh()
        Sleep(1000)
        Kontrolery.Enabled = True

    End Sub

End Class
End Namespace
