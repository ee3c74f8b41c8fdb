' Administration form that opens other dialogs and backs up or restores the hotel database. The
' pin, configuration, backup and restore actions run only when the shared StatusPin value is "0".
' Backup asks for a target .mdb path and stores it in Scieszka_do_MDB. Then, depending on
' RodzajBaz, it either copies the live Access file whole or builds a new Access file from the
' Wz.mdb template and copies the hotelgate and hotel tables row by row through ADODB. Restore runs
' the same path in reverse. Every copy and restore routine runs under On Error Resume Next, so a
' failed step does not stop the sequence.
Imports ADODB

Namespace Hotel
Public Class Administracja
    ''' <summary>
    ''' Target or source .mdb path chosen in a file dialog; the backup and restore handlers reset it
    ''' to empty and fill it, and the copy routines read it, so it must be set before either copy
    ''' routine is called.
    ''' </summary>
    Dim Scieszka_do_MDB As String = ""
    Dim Dzis As DateTime = Date.Now

    ''' <summary>
    ''' Blocks the UI thread for the given milliseconds; while it waits the form does not repaint,
    ''' which is why each status change below is followed by Me.Refresh before the pause.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    Private Sub Administracja_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so the handler waits here until the dialog is closed before the second
    ''' Close runs.
    ''' </summary>
    Private Sub Klawisz_Karty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Karty.Click
        On Error Resume Next
        Karty.Close()
        Karty.ShowDialog()
        Karty.Close()
    End Sub

    Private Sub Klawisz_Archiwum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Archiwum.Click
        Archiwum.Close()
        Archiwum.ShowDialog()
        Archiwum.Close()
    End Sub

    Private Sub Klawisz_Pin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Pin.Click
        ' Only StatusPin "0" opens the pin dialog; any other value, including an empty string,
        ' gets the permission message instead.
        If StatusPin = "0" Then
            PinKod.Close()
            PinKod.ShowDialog()
            PinKod.Close()
        Else
            MsgBox("Nie masz uprawnień do uruchomienia tej funkcji", MsgBoxStyle.Critical, "Zalvanix")
        End If
    End Sub

    Private Sub Klawisz_Konfiguracja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Konfiguracja.Click
        If StatusPin = "0" Then
            Konfiguracja.Close()
            Konfiguracja.ShowDialog()
            Konfiguracja.Close()
        Else
            MsgBox("Nie masz uprawnień do uruchomienia tej funkcji", MsgBoxStyle.Critical, "Zalvanix")
        End If
    End Sub


    Private Sub Klawisz_kopia_bazy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_kopia_bazy.Click
        Dim kopiowc As Integer = 0
        On Error Resume Next

        ' The empty Then branch means StatusPin "0" simply continues; every other value shows the
        ' message and leaves before any file is touched.
        If StatusPin = "0" Then

        Else
            MsgBox("Nie masz uprawnień do uruchomienia tej funkcji", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' MsgBox returns a MsgBoxResult kept as its integer value; only Yes continues, so No
        ' leaves before the progress frame is shown.
        kopiowc = MsgBox("Czy chcesz wykonać kopię bazy danych", MsgBoxStyle.YesNo, "Zalvanix")
        If kopiowc = MsgBoxResult.Yes Then

        Else
            Exit Sub
        End If
        ' The frame holds the progress bar and status label. It is hidden again when the handler
        ' ends, also when the dialog is cancelled.
        Ramka_kopiowanie.Visible = "true"

        Scieszka_do_MDB = ""
        Dim myStream As Object
        Dim saveFileDialog1 As New SaveFileDialog()

        ' One filter only, so FilterIndex stays 1 and the check below always passes once a name is
        ' accepted.
        saveFileDialog1.Filter = "Access (*.mdb)|*.mdb"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.FileName = "zalvanix"
        ' RestoreDirectory puts the process's current directory back after the dialog; the SQL
        ' backup depends on that to find Wz.mdb in My.Computer.FileSystem.CurrentDirectory.
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' SaveFileDialog.OpenFile creates the chosen file empty, or truncates it if it exists;
            ' the stream is closed at once and only proves the path can be written.
            myStream = saveFileDialog1.OpenFile()
            If Not myStream Is Nothing Then
                If saveFileDialog1.FilterIndex = "1" Then
                    Scieszka_do_MDB = saveFileDialog1.FileName
                End If
                myStream.Close()
            End If
        End If
        myStream = Nothing
        Me.Refresh()
        ' A non-empty path means the dialog was accepted and the file opened; on Cancel the path
        ' stays "" and neither copy runs, but the frame is still hidden below.
        If Len(Scieszka_do_MDB) > 0 Then
            ' RodzajBaz "MDB" means the live data is itself an .mdb file, so a plain file copy is
            ' enough; any other value goes through the row-by-row copy from the connection in
            ' string_bazy.
            If RodzajBaz = "MDB" Then
                Kopia_bazy_MDB_do_MDB()
            Else
                Kopia_bazy_SQL_do_MDB()
            End If
        End If
        Ramka_kopiowanie.Visible = "false"

    End Sub


    ''' <summary>
    ''' Builds a fresh Access file from the Wz.mdb template, creates the hotelgate and hotel tables
    ''' in it, then copies every row of both tables from the live database opened with string_bazy.
    ''' Lp is never copied: the new file numbers rows itself, in the Lp order of the source. With
    ''' its ten 1000 ms pauses plus one of 300 ms, the routine takes at least about 10.3 seconds.
    ''' </summary>
    Private Sub Kopia_bazy_SQL_do_MDB()
        Dim Tb_oryginalne_dane_gate As Recordset
        Dim Tb_kopiowane_dane_gate As Recordset
        Dim Tb_oryginalne_dane_User As Recordset
        Dim Tb_kopiowane_dane_User As Recordset
        Dim Baza_kopia As Connection
        Dim Sql As String
        Dim Selectowanie As String
        Dim Selectowanie_kopia As String
        On Error Resume Next

        ' The bar moves through steps 1 to 4 within the 0 to 7 range and is reset to 0 at the end.
        Tasma.Minimum = 0
        Tasma.Maximum = 7
        Tasma.Value = 1

        ' Deletes the empty file just created by SaveFileDialog.OpenFile so the template can be
        ' copied to that path; there is a 300 ms pause between the two steps.
        Kill(Scieszka_do_MDB)
        Sleep(300)
        FileCopy(My.Computer.FileSystem.CurrentDirectory & "\Wz.mdb", Scieszka_do_MDB)

        Baza_kopia = New Connection
        Baza_kopia.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Scieszka_do_MDB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        ' State 1 is the ADODB open state; the compare against the string "1" relies on implicit
        ' conversion. Either branch only sets the status text, and the code continues either way.
        If Baza_kopia.State = "1" Then
            Kopiowanie_info.Text = "pusta baza została utworzona"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "nie można otworzyć bazy do kopiowania"
            Me.Refresh()
        End If
        ' The connection is closed after the open check and reopened for the table creation below.
        Baza_kopia.Close()
        Sleep(1000)

        Tasma.Value = 2
        Baza_kopia.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Scieszka_do_MDB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        If Baza_kopia.State = "1" Then
            Kopiowanie_info.Text = "tworzenie tabel w bazie"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "nie można otworzyć bazy i utworzyć tabel"
            Me.Refresh()
        End If
        ' Columns here must match the 38 fields copied in the hotelgate loops of both backup and
        ' restore, Lp excepted; adding a column means changing the CREATE and both loops. If the
        ' template already holds a table of this name, the error is passed over and rows go into
        ' the existing table.
        Baza_kopia.Execute("CREATE TABLE hotelgate (Lp int IDENTITY,Num NVarChar(3) NULL,Nazwa NVarChar(20) NULL,Status NVarChar(3) NULL,Typ NVarChar(8) NULL,Rodzaj NVarChar(5) NULL," & _
        "Par1 NVarChar(3) NULL,Par2 NVarChar(3) NULL,Par3 NVarChar(3) NULL,Par4 NVarChar(3) NULL,Par5 NVarChar(3) NULL,Par6 NVarChar(3) NULL," & _
        "Transmisja NVarChar(20) NULL,Adres NVarChar(20) NULL,Port NVarChar(5) NULL,Ln0 NVarChar(20) NULL,Ln1 NVarChar(20) NULL,Ln2 NVarChar(20) NULL,Ln3 NVarChar(20) NULL,Ln4 NVarChar(20) NULL,Ln5 NVarChar(20) NULL,Ln6 NVarChar(20) NULL,Ln7 NVarChar(20) NULL,Ln00 NVarChar(20) NULL,Ln11 NVarChar(20) NULL,Ln22 NVarChar(20) NULL,Ln33 NVarChar(20) NULL,Ln44 NVarChar(20) NULL,Ln55 NVarChar(20) NULL,Ln66 NVarChar(20) NULL,Ln77 NVarChar(20) NULL," & _
        "Ln0_rodzaj NVarChar(10) NULL,Ln1_rodzaj NVarChar(10) NULL,Ln2_rodzaj NVarChar(10) NULL,Ln3_rodzaj NVarChar(10) NULL,Ln4_rodzaj NVarChar(10) NULL,Ln5_rodzaj NVarChar(10) NULL,Ln6_rodzaj NVarChar(10) NULL,Ln7_rodzaj NVarChar(10) NULL)")

        Kopiowanie_info.Text = "tabela hotelgate została utworzona"
        Me.Refresh()
        Sleep(1000)

        ' Same rule as hotelgate: the 23 non-Lp columns here must match the hotel copy loops in
        ' backup and restore.
        Sql = "CREATE TABLE hotel (Lp int IDENTITY,Nazwisko NVarChar(50) NULL,NumKarty NVarChar(14) NULL,Typ NVarChar(2) NULL,Wazna NVarChar(10) NULL,PinStatus NVarChar(2) NULL,PinKod NVarChar(30) NULL,PinKarta NVarChar(10) NULL,L0 NVarChar(8) NULL,L1 NVarChar(8) NULL,L2 NVarChar(8) NULL,L3 NVarChar(8) NULL,L4 NVarChar(8) NULL,L5 NVarChar(8) NULL,L6 NVarChar(8) NULL,L7 NVarChar(8) NULL,L8 NVarChar(8) NULL,L9 NVarChar(8) NULL,L10 NVarChar(8) NULL,L11 NVarChar(8) NULL,L12 NVarChar(8) NULL,L13 NVarChar(8) NULL,L14 NVarChar(8) NULL,L15 NVarChar(8) NULL)"
        Baza_kopia.Execute(Sql)
        Kopiowanie_info.Text = "tabela hotel została utworzona"
        Me.Refresh()
        Sleep(1000)

        Tasma.Value = 3
        ' Source side: the live database reached through the shared connection string string_bazy.
        Dim Baza As New ADODB.Connection
        Baza.Open(string_bazy)
        If Baza.State = "1" Then
            Kopiowanie_info.Text = "baza z danymi została otwarta"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "nie można otworzyć bazy z danymi"
            Me.Refresh()
        End If
        Sleep(1000)

        Selectowanie = "SELECT * FROM hotelgate ORDER BY Lp"
        Tb_oryginalne_dane_gate = New Recordset
        Tb_oryginalne_dane_gate.ActiveConnection = Baza
        ' ORDER BY Lp makes rows arrive in source numbering order, so the copy's own Lp values
        ' follow that order; for example, source Lp 3, 7 and 12 are inserted first, second and
        ' third.
        Tb_oryginalne_dane_gate.Open(Selectowanie, Baza, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_oryginalne_dane_gate.State = "1" Then
            Kopiowanie_info.Text = "dane - otwarta tabela gate"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "dane - nie można otworzyć tabeli gate"
            Me.Refresh()
        End If
        Sleep(1000)

        Selectowanie_kopia = ""
        Selectowanie_kopia = "SELECT * FROM hotelgate"
        Tb_kopiowane_dane_gate = New Recordset
        Tb_kopiowane_dane_gate.ActiveConnection = Baza_kopia
        ' The target query needs no order; this recordset serves only AddNew on the new, empty
        ' table.
        Tb_kopiowane_dane_gate.Open(Selectowanie_kopia, Baza_kopia, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_kopiowane_dane_gate.State = "1" Then
            Kopiowanie_info.Text = "kopia - otwarta tabela hotelgate"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "kopia - nie można otworzyć tabeli hotelgategate"
            Me.Refresh()
        End If
        Sleep(1000)

        ' If the source recordset did not open, State is not 1 and the loop is skipped, leaving
        ' the copied table empty.
        While Tb_oryginalne_dane_gate.State = "1" AndAlso Not (Tb_oryginalne_dane_gate.EOF)
            Tb_kopiowane_dane_gate.AddNew()
            Tb_kopiowane_dane_gate.Fields("Num").Value = Tb_oryginalne_dane_gate.Fields("Num").Value
            Tb_kopiowane_dane_gate.Fields("Nazwa").Value = Tb_oryginalne_dane_gate.Fields("Nazwa").Value
            Tb_kopiowane_dane_gate.Fields("Status").Value = Tb_oryginalne_dane_gate.Fields("Status").Value
            Tb_kopiowane_dane_gate.Fields("Typ").Value = Tb_oryginalne_dane_gate.Fields("Typ").Value
            Tb_kopiowane_dane_gate.Fields("Rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Par1").Value = Tb_oryginalne_dane_gate.Fields("Par1").Value
            Tb_kopiowane_dane_gate.Fields("Par2").Value = Tb_oryginalne_dane_gate.Fields("Par2").Value
            Tb_kopiowane_dane_gate.Fields("Par3").Value = Tb_oryginalne_dane_gate.Fields("Par3").Value
            Tb_kopiowane_dane_gate.Fields("Par4").Value = Tb_oryginalne_dane_gate.Fields("Par4").Value
            Tb_kopiowane_dane_gate.Fields("Par5").Value = Tb_oryginalne_dane_gate.Fields("Par5").Value
            Tb_kopiowane_dane_gate.Fields("Par6").Value = Tb_oryginalne_dane_gate.Fields("Par6").Value
            Tb_kopiowane_dane_gate.Fields("Transmisja").Value = Tb_oryginalne_dane_gate.Fields("Transmisja").Value
            Tb_kopiowane_dane_gate.Fields("Adres").Value = Tb_oryginalne_dane_gate.Fields("Adres").Value
            Tb_kopiowane_dane_gate.Fields("Port").Value = Tb_oryginalne_dane_gate.Fields("Port").Value
            Tb_kopiowane_dane_gate.Fields("Ln0").Value = Tb_oryginalne_dane_gate.Fields("Ln0").Value
            Tb_kopiowane_dane_gate.Fields("Ln1").Value = Tb_oryginalne_dane_gate.Fields("Ln1").Value
            Tb_kopiowane_dane_gate.Fields("Ln2").Value = Tb_oryginalne_dane_gate.Fields("Ln2").Value
            Tb_kopiowane_dane_gate.Fields("Ln3").Value = Tb_oryginalne_dane_gate.Fields("Ln3").Value
            Tb_kopiowane_dane_gate.Fields("Ln4").Value = Tb_oryginalne_dane_gate.Fields("Ln4").Value
            Tb_kopiowane_dane_gate.Fields("Ln5").Value = Tb_oryginalne_dane_gate.Fields("Ln5").Value
            Tb_kopiowane_dane_gate.Fields("Ln6").Value = Tb_oryginalne_dane_gate.Fields("Ln6").Value
            Tb_kopiowane_dane_gate.Fields("Ln7").Value = Tb_oryginalne_dane_gate.Fields("Ln7").Value
            Tb_kopiowane_dane_gate.Fields("Ln00").Value = Tb_oryginalne_dane_gate.Fields("Ln00").Value
            Tb_kopiowane_dane_gate.Fields("Ln11").Value = Tb_oryginalne_dane_gate.Fields("Ln11").Value
            Tb_kopiowane_dane_gate.Fields("Ln22").Value = Tb_oryginalne_dane_gate.Fields("Ln22").Value
            Tb_kopiowane_dane_gate.Fields("Ln33").Value = Tb_oryginalne_dane_gate.Fields("Ln33").Value
            Tb_kopiowane_dane_gate.Fields("Ln44").Value = Tb_oryginalne_dane_gate.Fields("Ln44").Value
            Tb_kopiowane_dane_gate.Fields("Ln55").Value = Tb_oryginalne_dane_gate.Fields("Ln55").Value
            Tb_kopiowane_dane_gate.Fields("Ln66").Value = Tb_oryginalne_dane_gate.Fields("Ln66").Value
            Tb_kopiowane_dane_gate.Fields("Ln77").Value = Tb_oryginalne_dane_gate.Fields("Ln77").Value
            Tb_kopiowane_dane_gate.Fields("Ln0_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln0_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln1_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln1_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln2_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln2_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln3_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln3_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln4_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln4_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln5_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln5_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln6_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln6_rodzaj").Value
            Tb_kopiowane_dane_gate.Fields("Ln7_rodzaj").Value = Tb_oryginalne_dane_gate.Fields("Ln7_rodzaj").Value
            ' Update writes each new row before the source cursor moves on; without it the pending
            ' AddNew row would not be saved.
            Tb_kopiowane_dane_gate.Update()
            Tb_oryginalne_dane_gate.MoveNext()
        End While

        ' The success text appears only when both recordsets report the same count; for example, 5
        ' source rows and 5 rows added to the new table.
        If Tb_oryginalne_dane_gate.RecordCount = Tb_kopiowane_dane_gate.RecordCount Then
            Kopiowanie_info.Text = "tabela hotelgate została skopiowana"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "błąd w kopiowaniu tabeli hotelgate"
            Me.Refresh()
        End If

        Tb_oryginalne_dane_gate.Close()
        Tb_kopiowane_dane_gate.Close()
        Sleep(1000)

        ' The hotel table copy below follows the same open, check and loop sequence as hotelgate.
        Tasma.Value = 4

        Selectowanie = "SELECT * FROM hotel ORDER By Lp"
        Tb_oryginalne_dane_User = New Recordset
        Tb_oryginalne_dane_User.ActiveConnection = Baza
        Tb_oryginalne_dane_User.Open(Selectowanie, Baza, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_oryginalne_dane_User.State = "1" Then
            Kopiowanie_info.Text = "dane - otwarta tabela hotel"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "dane - nie można otworzyć tabeli hotel"
            Me.Refresh()
        End If
        Sleep(1000)

        Selectowanie_kopia = ""
        Selectowanie_kopia = "SELECT * FROM hotel ORDER By Lp"
        Tb_kopiowane_dane_User = New Recordset
        Tb_kopiowane_dane_User.ActiveConnection = Baza_kopia
        Tb_kopiowane_dane_User.Open(Selectowanie_kopia, Baza_kopia, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_kopiowane_dane_User.State = "1" Then
            Kopiowanie_info.Text = "kopia - otwarta tabela hotel"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "kopia - nie można otworzyć tabeli hotel"
            Me.Refresh()
        End If
        Sleep(1000)

        ' Same guard as the hotelgate loop: a source recordset that failed to open copies nothing.
        While Tb_oryginalne_dane_User.State = "1" AndAlso Not (Tb_oryginalne_dane_User.EOF)
            Tb_kopiowane_dane_User.AddNew()
            Tb_kopiowane_dane_User.Fields("Nazwisko").Value = Tb_oryginalne_dane_User.Fields("Nazwisko").Value
            Tb_kopiowane_dane_User.Fields("NumKarty").Value = Tb_oryginalne_dane_User.Fields("NumKarty").Value
            Tb_kopiowane_dane_User.Fields("Typ").Value = Tb_oryginalne_dane_User.Fields("Typ").Value
            Tb_kopiowane_dane_User.Fields("Wazna").Value = Tb_oryginalne_dane_User.Fields("Wazna").Value
            Tb_kopiowane_dane_User.Fields("PinStatus").Value = Tb_oryginalne_dane_User.Fields("PinStatus").Value
            Tb_kopiowane_dane_User.Fields("PinKod").Value = Tb_oryginalne_dane_User.Fields("PinKod").Value
            Tb_kopiowane_dane_User.Fields("PinKarta").Value = Tb_oryginalne_dane_User.Fields("PinKarta").Value
            Tb_kopiowane_dane_User.Fields("L0").Value = Tb_oryginalne_dane_User.Fields("L0").Value
            Tb_kopiowane_dane_User.Fields("L1").Value = Tb_oryginalne_dane_User.Fields("L1").Value
            Tb_kopiowane_dane_User.Fields("L2").Value = Tb_oryginalne_dane_User.Fields("L2").Value
            Tb_kopiowane_dane_User.Fields("L3").Value = Tb_oryginalne_dane_User.Fields("L3").Value
            Tb_kopiowane_dane_User.Fields("L4").Value = Tb_oryginalne_dane_User.Fields("L4").Value
            Tb_kopiowane_dane_User.Fields("L5").Value = Tb_oryginalne_dane_User.Fields("L5").Value
            Tb_kopiowane_dane_User.Fields("L6").Value = Tb_oryginalne_dane_User.Fields("L6").Value
            Tb_kopiowane_dane_User.Fields("L7").Value = Tb_oryginalne_dane_User.Fields("L7").Value
            Tb_kopiowane_dane_User.Fields("L8").Value = Tb_oryginalne_dane_User.Fields("L8").Value
            Tb_kopiowane_dane_User.Fields("L9").Value = Tb_oryginalne_dane_User.Fields("L9").Value
            Tb_kopiowane_dane_User.Fields("L10").Value = Tb_oryginalne_dane_User.Fields("L10").Value
            Tb_kopiowane_dane_User.Fields("L11").Value = Tb_oryginalne_dane_User.Fields("L11").Value
            Tb_kopiowane_dane_User.Fields("L12").Value = Tb_oryginalne_dane_User.Fields("L12").Value
            Tb_kopiowane_dane_User.Fields("L13").Value = Tb_oryginalne_dane_User.Fields("L13").Value
            Tb_kopiowane_dane_User.Fields("L14").Value = Tb_oryginalne_dane_User.Fields("L14").Value
            Tb_kopiowane_dane_User.Fields("L15").Value = Tb_oryginalne_dane_User.Fields("L15").Value
            Tb_kopiowane_dane_User.Update()
            Tb_oryginalne_dane_User.MoveNext()
        End While

        ' The new table started empty, so matching counts mean every hotel row reached the copy.
        If Tb_oryginalne_dane_User.RecordCount = Tb_kopiowane_dane_User.RecordCount Then
            Kopiowanie_info.Text = "tabela hotel została skopiowana"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "błąd w kopiowaniu tabeli hotel"
            Me.Refresh()
        End If
        Tb_kopiowane_dane_User.Close()
        Tb_oryginalne_dane_User.Close()

        ' Both connections are closed only after both tables are copied. The handler hides the
        ' frame again after this returns.
        Baza.Close()
        Baza_kopia.Close()
        Tasma.Value = 0
        Kopiowanie_info.Text = "dane zostały skopiowane"
        Me.Refresh()
        Sleep(1000)
        Ramka_kopiowanie.Visible = "false"
    End Sub

    ''' <summary>
    ''' Used when the live database is the Access file zalvanix.mdb in FolderPlikow. The target is
    ''' deleted first, and then the whole file is copied. No progress or status text is shown.
    ''' </summary>
    Private Sub Kopia_bazy_MDB_do_MDB()
        ' Errors from Kill or FileCopy are passed over, so a failed copy shows no message and the
        ' calling handler still hides the frame.
        On Error Resume Next
        Kill(Scieszka_do_MDB)
        Sleep(300)
        ' A raw file copy, so every table in the live file goes to the backup, not only the two
        ' handled by the SQL path.
        FileCopy(FolderPlikow & "\zalvanix.mdb", Scieszka_do_MDB)
    End Sub


    ''' <summary>
    ''' Restores data from a chosen .mdb. For an Access setup, the live zalvanix.mdb is replaced by
    ''' the chosen file. Otherwise the backup's rows are appended to the live database, but only
    ''' when its zalvanix table has no records.
    ''' </summary>
    Private Sub Klawisz_odzyskiwanie_bazy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_odzyskiwanie_bazy.Click
        Dim otwieranie_bazy As Integer
        Dim myStream As Object
        ' This local openFileDialog1 hides the form-level OpenFileDialog1, since names are
        ' case-insensitive, so the FileOk handler at the end of the class is not raised for this
        ' dialog.
        Dim openFileDialog1 As New OpenFileDialog()
        Dim Baza As Connection
        Dim Baza_zapis As Connection
        Dim Tb_oryginalne_dane_gate As Recordset
        Dim Tb_kopiowane_dane_gate As Recordset
        Dim Tb_oryginalne_dane_User As Recordset
        Dim Tb_kopiowane_dane_User As Recordset
        Dim Selectowanie As String
        Dim Selectowanie_kopia As String
        On Error Resume Next
        ' Same permission rule as backup: only StatusPin "0" may restore.
        If StatusPin <> "0" Then
            MsgBox("Nie masz uprawnień do uruchomienia tej funkcji", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        otwieranie_bazy = MsgBox("Czy chcesz uruchomić odzyskiwanie danych?", MsgBoxStyle.YesNo, "Zalvanix")
        If otwieranie_bazy = MsgBoxResult.Yes Then
            ' The message is informational only; the file actually used is whichever one the open
            ' dialog returns.
            MsgBox("Program może skopiować dane z pliku C:\zalvanix.mdb", MsgBoxStyle.Information, "Zalvanix")
        Else
            Exit Sub
        End If

        Scieszka_do_MDB = ""
        openFileDialog1.Filter = "Access (*.mdb)|*.mdb"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' OpenFileDialog.OpenFile opens the file read-only; it is closed at once and only
            ' proves the chosen file can be read.
            myStream = openFileDialog1.OpenFile()
            If Not myStream Is Nothing Then
                If openFileDialog1.FilterIndex = "1" Then
                    Scieszka_do_MDB = openFileDialog1.FileName
                End If
                myStream.Close()
            End If
        End If
        myStream = Nothing
        Me.Refresh()
        If Len(Scieszka_do_MDB) > 0 Then
            ' Any RodzajBaz other than "MDB" falls through to the row-by-row restore below.
            If RodzajBaz = "MDB" Then
                ' The live file is deleted before the copy. If the delete fails, nothing is
                ' changed; if FileCopy then fails, the failure is reported.
                Err.Clear()
                Kill(FolderPlikow & "\zalvanix.mdb")
                ' Err was cleared just before Kill, so a nonzero number here comes from the
                ' delete.
                If Err.Number <> 0 Then
                    MsgBox("nie można skopiować danych", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                End If
                Sleep(1000)
                FileCopy(Scieszka_do_MDB, FolderPlikow & "\zalvanix.mdb")
                ' Err still holds zero from the successful delete, so a nonzero number here comes
                ' from FileCopy.
                If Err.Number <> 0 Then
                    MsgBox("nie można skopiować danych", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                End If
                MsgBox("dane zostały skopowane", MsgBoxStyle.Information, "Zalvanix")
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        Baza = New Connection
        ' Emptiness is judged only by the zalvanix table. If this connection does not open, the
        ' whole check is skipped and the restore continues.
        Baza.Open(string_bazy)
        If Baza.State = "1" Then
            Dim Tab_zalvanix As Recordset
            Tab_zalvanix = New Recordset
            Tab_zalvanix.ActiveConnection = Baza
            Tab_zalvanix.Open("SELECT * FROM zalvanix ORDER By Lp", Baza, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            ' RecordCount is compared with the string "0" through implicit conversion; any other
            ' count ends the restore before anything is written.
            If Tab_zalvanix.RecordCount = "0" Then
                Tab_zalvanix.Close()
                Baza.Close()
            Else
                Tab_zalvanix.Close()
                Baza.Close()
                MsgBox("Baza danych zawiera rekordy. Odzyskiwanie danych jest możliwe tylko wtedy, gdy baza jest pusta", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
        End If

        ' The check above closed its connection, so a new one is opened for the copy.
        Baza = New Connection
        Baza.Open(string_bazy)
        If Baza.State = "1" Then
            Kopiowanie_info.Text = "baza SQL została otwarta"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "nie można otworzyć bazy SQL"
            Me.Refresh()
        End If
        Sleep(1000)

        Baza_zapis = New Connection
        ' The chosen backup file is opened with the Jet provider; it is the read side of the
        ' restore.
        Baza_zapis.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Scieszka_do_MDB & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        If Baza_zapis.State = "1" Then
            Kopiowanie_info.Text = "baza zalvanix.mdb została otwarta"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "nie można otworzyć bazy zalvanix.mdb"
            Me.Refresh()
        End If
        Sleep(1000)

        Selectowanie = "SELECT * FROM hotelgate ORDER BY Lp"
        Tb_oryginalne_dane_gate = New Recordset
        Tb_oryginalne_dane_gate.ActiveConnection = Baza
        ' From here the roles are reversed: the Tb_oryginalne recordsets on Baza receive rows, and
        ' the Tb_kopiowane recordsets on Baza_zapis supply them.
        Tb_oryginalne_dane_gate.Open(Selectowanie, Baza, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_oryginalne_dane_gate.State = "1" Then
            Kopiowanie_info.Text = "dane - otwarta tabela gate"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "dane - nie można otworzyć tabeli gate"
            Me.Refresh()
        End If
        Sleep(1000)

        Selectowanie_kopia = ""
        Selectowanie_kopia = "SELECT * FROM hotelgate"
        Tb_kopiowane_dane_gate = New Recordset
        Tb_kopiowane_dane_gate.ActiveConnection = Baza_zapis
        Tb_kopiowane_dane_gate.Open(Selectowanie_kopia, Baza_zapis, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_kopiowane_dane_gate.State = "1" Then
            Kopiowanie_info.Text = "kopia - otwarta tabela hotelgate"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "kopia - nie można otworzyć tabeli hotelgategate"
            Me.Refresh()
        End If
        Sleep(1000)

        ' Loops over the backup file's rows; if that recordset did not open, nothing is appended.
        While Tb_kopiowane_dane_gate.State = "1" AndAlso Not (Tb_kopiowane_dane_gate.EOF)
            Tb_oryginalne_dane_gate.AddNew()
            Tb_oryginalne_dane_gate.Fields("Num").Value = Tb_kopiowane_dane_gate.Fields("Num").Value
            Tb_oryginalne_dane_gate.Fields("Nazwa").Value = Tb_kopiowane_dane_gate.Fields("Nazwa").Value
            Tb_oryginalne_dane_gate.Fields("Status").Value = Tb_kopiowane_dane_gate.Fields("Status").Value
            Tb_oryginalne_dane_gate.Fields("Typ").Value = Tb_kopiowane_dane_gate.Fields("Typ").Value
            Tb_oryginalne_dane_gate.Fields("Rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Par1").Value = Tb_kopiowane_dane_gate.Fields("Par1").Value
            Tb_oryginalne_dane_gate.Fields("Par2").Value = Tb_kopiowane_dane_gate.Fields("Par2").Value
            Tb_oryginalne_dane_gate.Fields("Par3").Value = Tb_kopiowane_dane_gate.Fields("Par3").Value
            Tb_oryginalne_dane_gate.Fields("Par4").Value = Tb_kopiowane_dane_gate.Fields("Par4").Value
            Tb_oryginalne_dane_gate.Fields("Par5").Value = Tb_kopiowane_dane_gate.Fields("Par5").Value
            Tb_oryginalne_dane_gate.Fields("Par6").Value = Tb_kopiowane_dane_gate.Fields("Par6").Value
            Tb_oryginalne_dane_gate.Fields("Transmisja").Value = Tb_kopiowane_dane_gate.Fields("Transmisja").Value
            Tb_oryginalne_dane_gate.Fields("Adres").Value = Tb_kopiowane_dane_gate.Fields("Adres").Value
            Tb_oryginalne_dane_gate.Fields("Port").Value = Tb_kopiowane_dane_gate.Fields("Port").Value
            Tb_oryginalne_dane_gate.Fields("Ln0").Value = Tb_kopiowane_dane_gate.Fields("Ln0").Value
            Tb_oryginalne_dane_gate.Fields("Ln1").Value = Tb_kopiowane_dane_gate.Fields("Ln1").Value
            Tb_oryginalne_dane_gate.Fields("Ln2").Value = Tb_kopiowane_dane_gate.Fields("Ln2").Value
            Tb_oryginalne_dane_gate.Fields("Ln3").Value = Tb_kopiowane_dane_gate.Fields("Ln3").Value
            Tb_oryginalne_dane_gate.Fields("Ln4").Value = Tb_kopiowane_dane_gate.Fields("Ln4").Value
            Tb_oryginalne_dane_gate.Fields("Ln5").Value = Tb_kopiowane_dane_gate.Fields("Ln5").Value
            Tb_oryginalne_dane_gate.Fields("Ln6").Value = Tb_kopiowane_dane_gate.Fields("Ln6").Value
            Tb_oryginalne_dane_gate.Fields("Ln7").Value = Tb_kopiowane_dane_gate.Fields("Ln7").Value
            Tb_oryginalne_dane_gate.Fields("Ln00").Value = Tb_kopiowane_dane_gate.Fields("Ln00").Value
            Tb_oryginalne_dane_gate.Fields("Ln11").Value = Tb_kopiowane_dane_gate.Fields("Ln11").Value
            Tb_oryginalne_dane_gate.Fields("Ln22").Value = Tb_kopiowane_dane_gate.Fields("Ln22").Value
            Tb_oryginalne_dane_gate.Fields("Ln33").Value = Tb_kopiowane_dane_gate.Fields("Ln33").Value
            Tb_oryginalne_dane_gate.Fields("Ln44").Value = Tb_kopiowane_dane_gate.Fields("Ln44").Value
            Tb_oryginalne_dane_gate.Fields("Ln55").Value = Tb_kopiowane_dane_gate.Fields("Ln55").Value
            Tb_oryginalne_dane_gate.Fields("Ln66").Value = Tb_kopiowane_dane_gate.Fields("Ln66").Value
            Tb_oryginalne_dane_gate.Fields("Ln77").Value = Tb_kopiowane_dane_gate.Fields("Ln77").Value
            Tb_oryginalne_dane_gate.Fields("Ln0_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln0_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln1_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln1_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln2_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln2_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln3_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln3_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln4_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln4_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln5_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln5_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln6_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln6_rodzaj").Value
            Tb_oryginalne_dane_gate.Fields("Ln7_rodzaj").Value = Tb_kopiowane_dane_gate.Fields("Ln7_rodzaj").Value
            ' Each restored row is appended to the live table, which assigns its own Lp; backup Lp
            ' values are not carried over.
            Tb_oryginalne_dane_gate.Update()
            Tb_kopiowane_dane_gate.MoveNext()
        End While

        ' The counts match only if the live hotelgate held no rows before the append. For example,
        ' 2 existing rows plus 5 restored gives 7 against 5, and the error text is shown although
        ' all 5 were appended.
        If Tb_oryginalne_dane_gate.RecordCount = Tb_kopiowane_dane_gate.RecordCount Then
            Kopiowanie_info.Text = "tabela hotelgate została skopiowana"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "błąd w kopiowaniu tabeli hotelgate"
            Me.Refresh()
        End If

        Tb_oryginalne_dane_gate.Close()
        Tb_kopiowane_dane_gate.Close()
        Sleep(1000)

        ' The bar is set to step 4 for the hotel table, as in the backup path.
        Tasma.Value = 4

        Selectowanie = "SELECT * FROM hotel ORDER By Lp"
        Tb_oryginalne_dane_User = New Recordset
        Tb_oryginalne_dane_User.ActiveConnection = Baza
        Tb_oryginalne_dane_User.Open(Selectowanie, Baza, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_oryginalne_dane_User.State = "1" Then
            Kopiowanie_info.Text = "dane - otwarta tabela hotel"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "dane - nie można otworzyć tabeli hotel"
            Me.Refresh()
        End If
        Sleep(1000)

        Selectowanie_kopia = ""
        Selectowanie_kopia = "SELECT * FROM hotel ORDER By Lp"
        Tb_kopiowane_dane_User = New Recordset
        Tb_kopiowane_dane_User.ActiveConnection = Baza_zapis
        Tb_kopiowane_dane_User.Open(Selectowanie_kopia, Baza_zapis, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        If Tb_kopiowane_dane_User.State = "1" Then
            Kopiowanie_info.Text = "kopia - otwarta tabela hotel"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "kopia - nie można otworzyć tabeli hotel"
            Me.Refresh()
        End If
        Sleep(1000)

        ' Same reversed direction as hotelgate: backup rows are read and appended to the live
        ' hotel table.
        While Tb_kopiowane_dane_User.State = "1" AndAlso Not (Tb_kopiowane_dane_User.EOF)
            Tb_oryginalne_dane_User.AddNew()
            Tb_oryginalne_dane_User.Fields("Nazwisko").Value = Tb_kopiowane_dane_User.Fields("Nazwisko").Value
            Tb_oryginalne_dane_User.Fields("NumKarty").Value = Tb_kopiowane_dane_User.Fields("NumKarty").Value
            Tb_oryginalne_dane_User.Fields("Typ").Value = Tb_kopiowane_dane_User.Fields("Typ").Value
            Tb_oryginalne_dane_User.Fields("Wazna").Value = Tb_kopiowane_dane_User.Fields("Wazna").Value
            Tb_oryginalne_dane_User.Fields("PinStatus").Value = Tb_kopiowane_dane_User.Fields("PinStatus").Value
            Tb_oryginalne_dane_User.Fields("PinKod").Value = Tb_kopiowane_dane_User.Fields("PinKod").Value
            Tb_oryginalne_dane_User.Fields("PinKarta").Value = Tb_kopiowane_dane_User.Fields("PinKarta").Value
            Tb_oryginalne_dane_User.Fields("L0").Value = Tb_kopiowane_dane_User.Fields("L0").Value
            Tb_oryginalne_dane_User.Fields("L1").Value = Tb_kopiowane_dane_User.Fields("L1").Value
            Tb_oryginalne_dane_User.Fields("L2").Value = Tb_kopiowane_dane_User.Fields("L2").Value
            Tb_oryginalne_dane_User.Fields("L3").Value = Tb_kopiowane_dane_User.Fields("L3").Value
            Tb_oryginalne_dane_User.Fields("L4").Value = Tb_kopiowane_dane_User.Fields("L4").Value
            Tb_oryginalne_dane_User.Fields("L5").Value = Tb_kopiowane_dane_User.Fields("L5").Value
            Tb_oryginalne_dane_User.Fields("L6").Value = Tb_kopiowane_dane_User.Fields("L6").Value
            Tb_oryginalne_dane_User.Fields("L7").Value = Tb_kopiowane_dane_User.Fields("L7").Value
            Tb_oryginalne_dane_User.Fields("L8").Value = Tb_kopiowane_dane_User.Fields("L8").Value
            Tb_oryginalne_dane_User.Fields("L9").Value = Tb_kopiowane_dane_User.Fields("L9").Value
            Tb_oryginalne_dane_User.Fields("L10").Value = Tb_kopiowane_dane_User.Fields("L10").Value
            Tb_oryginalne_dane_User.Fields("L11").Value = Tb_kopiowane_dane_User.Fields("L11").Value
            Tb_oryginalne_dane_User.Fields("L12").Value = Tb_kopiowane_dane_User.Fields("L12").Value
            Tb_oryginalne_dane_User.Fields("L13").Value = Tb_kopiowane_dane_User.Fields("L13").Value
            Tb_oryginalne_dane_User.Fields("L14").Value = Tb_kopiowane_dane_User.Fields("L14").Value
            Tb_oryginalne_dane_User.Fields("L15").Value = Tb_kopiowane_dane_User.Fields("L15").Value
            Tb_oryginalne_dane_User.Update()
            Tb_kopiowane_dane_User.MoveNext()
        End While

        ' As with hotelgate, any rows already in the live hotel table make the counts differ.
        If Tb_oryginalne_dane_User.RecordCount = Tb_kopiowane_dane_User.RecordCount Then
            Kopiowanie_info.Text = "tabela hotel została skopiowana"
            Me.Refresh()
        Else
            Kopiowanie_info.Text = "błąd w kopiowaniu tabeli hotel"
            Me.Refresh()
        End If
        Tb_kopiowane_dane_User.Close()
        Tb_oryginalne_dane_User.Close()

        ' Both connections close only after both tables are done; the status text and frame are
        ' then reset as at the end of the backup.
        Baza.Close()
        Baza_zapis.Close()
        Tasma.Value = 0
        Kopiowanie_info.Text = "dane zostały skopiowane"
        Me.Refresh()
        Sleep(1000)
        Ramka_kopiowanie.Visible = "false"
    End Sub

    ''' <summary>
    ''' Handler for the form-level dialog component; the restore handler uses its own local dialog
    ''' instead.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub
End Class
End Namespace
