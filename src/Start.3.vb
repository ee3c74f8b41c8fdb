' Runs the Start form's one-time startup sequence from a timer tick. It works out where the
' database and shared files live and writes a diagnostic log. It then checks the required folders
' and files and the licence before it touches the database. Next it opens an ADODB connection,
' offering to create the database when it cannot be opened, and brings every table to the expected
' layout by creating missing tables and adding or dropping columns on existing ones. It fills the
' rezerwacje calendar for the current and next year, then either shows the PIN panel or, when a
' command file is waiting, runs the shared commands and exits.
Imports ADODB
Imports System.IO.File
Imports System.Math
Imports System.Data.OleDb
Imports System.Convert
Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole job is done in one tick. Branches that wait for user input on a panel finish with
    ''' Exit Sub. Branches that give up finish with End, which terminates the whole application, not
    ''' just this form.
    ''' </summary>
    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        ' With errors resumed, every failing statement below is skipped. The table checks rely on
        ' this: opening a recordset on a missing table fails, its State stays 0 (closed), and that
        ' 0 triggers the CREATE TABLE. Likewise an ALTER TABLE that adds an existing column or
        ' drops a missing one fails quietly, so those statements can run on every start.
        On Error Resume Next
        ' Disabled first, so the sequence runs only once per enable, even when it leaves early
        ' through Exit Sub.
        Timer_otwieranie_formy.Enabled = False
        ' Nazwa_SQL stays empty in MDB mode, and the empty value is still written to the log
        ' below.
        Dim Nazwa_SQL As String = ""
        Dim CzyJest As Integer = 0

        'ustawienia połączenia z bazami
        If RodzajBaz = "SQL" Then
            Nazwa_serwera = ""
            ' The server and SQL instance names are kept in saved settings under
            ' Zalvanix\Properties. An empty server name means the program has not been configured
            ' yet.
            Nazwa_serwera = GetSetting("Zalvanix", "Properties", "zalvanixSerwer", "")
            Nazwa_SQL = GetSetting("Zalvanix", "Properties", "zalvanixSQL", "")
            If Len(Nazwa_serwera) = 0 Then
                ' With no server configured, PIN entry and its timer are switched off and the
                ' server settings panel is moved to the top-left corner. The sequence stops here
                ' after either answer, leaving the user to fill in the panel.
                TextPin.Enabled = False
                Klawisz_Czytaj_Pin.Enabled = False
                TimerPinKod.Enabled = False
                txtNazwa_serwera.Focus()
                Ramka_Serwer.Location = New Point(0, 0)
                Dim inpbox As Integer
                inpbox = MsgBox("Czy bazy SQL mają być zainstalowane na tym komputerze?", vbYesNo, "SQL")
                If inpbox = vbYes Then
                    Ramka_Serwer.Visible = True
                    ' Yes pre-fills this computer's name and the SQLEXPRESS instance. No leaves
                    ' the server name blank for the user to type.
                    txtNazwa_serwera.Text = My.Computer.Name
                    txtNazwa_SQL.Text = "SQLEXPRESS"
                    Me.Refresh()
                    Exit Sub
                Else
                    Ramka_Serwer.Visible = True
                    txtNazwa_serwera.Text = ""
                    txtNazwa_SQL.Text = "SQLEXPRESS"
                    Me.Refresh()
                    Exit Sub
                End If
        
            End If
      
            ' A remote server is reached through its share, for example server DESK1 seen from
            ' another machine gives \\DESK1\Zalvanix. The server's own machine uses the local
            ' folder.
            If Len(Nazwa_serwera) > 0 Then
                If Nazwa_serwera <> My.Computer.Name Then
                    FolderPlikow = "\\" & Nazwa_serwera & "\Zalvanix"
                Else
                    FolderPlikow = "C:\Zalvanix"
                End If
            End If
        Else
            ' MDB mode always treats the local machine as the server and uses the local folder.
            Nazwa_serwera = My.Computer.Name
            FolderPlikow = "C:\Zalvanix"
        End If

        If RodzajBaz = "SQL" Then
            ' The SQL Server string uses Windows authentication and the zalvanix catalog on
            ' server\instance, for example DESK1\SQLEXPRESS. The MDB string points at zalvanix.mdb
            ' inside FolderPlikow, which may be a network share.
            string_bazy = "Provider=SQLOLEDB;Data Source=" & Nazwa_serwera & "\" & Nazwa_SQL & _
               ";Integrated Security=SSPI;Initial Catalog=zalvanix"
        Else
            string_bazy = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPlikow & "\zalvanix.mdb" & ";Jet OLEDB:Database Password=" & "<database-password>"
        End If

        ' Wz.mdb in the working directory is the template that is copied as a new MDB database
        ' further down. The program ends at once if it or Wz.xls is missing.
        If Not My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CurrentDirectory & "\Wz.mdb") Then
            MsgBox("Brak pliku o nazwie Wz.mdb", vbCritical + vbOKOnly, "Zalvanix")
            End
        End If
     
        If Not My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CurrentDirectory & "\Wz.xls") Then
            MsgBox("Brak pliku o nazwie Wz.xls", vbCritical + vbOKOnly, "Zalvanix")
            End
        End If

        ' The log is recreated on each start. The old file is deleted (the error is skipped if it
        ' does not exist), and after a short pause the new file is opened for append under file
        ' number 111.
        Kill("C:\zalvanix_log.txt")
        Sleep(500)
        FileOpen(111, "C:\zalvanix_log.txt", OpenMode.Append)
        ' Each following line records one value used by this start, after a first line with the
        ' current date and time.
        PrintLine(111, DateString & "  " & TimeString)
        PrintLine(111, "Nazwa komputera  " & My.Computer.Name)
        PrintLine(111, "Nazwa użytkownika  " & My.User.Name)
        PrintLine(111, "Jaki_Rodzaj_programu  " & Jaki_Rodzaj_programu)
        PrintLine(111, "WersjaProgramu  " & WersjaProgramu)
        PrintLine(111, "Nazwa_serwera  " & Nazwa_serwera)
        PrintLine(111, "Nazwa_SQL  " & Nazwa_SQL)
        ' Only the text before "Password=" is logged, so the MDB password never reaches the log.
        ' The SQL string has no such key and is logged whole.
        PrintLine(111, "String_bazy  " & Split(string_bazy, "Password=")(0))
        PrintLine(111, "FolderPlikow  " & FolderPlikow)
        FileClose(111)

        'jeżeli nie można odnaleźć folderu C:\Zalvanix\
        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow) Then
                
            ' A path starting with C:\ is local and can be created here. A UNC path is a remote
            ' share, so the user is told what may be wrong instead.
            If Mid(FolderPlikow, 1, 3) = "C:\" Then
                My.Computer.FileSystem.CreateDirectory("C:\Zalvanix")
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\ " & vbCrLf & vbCrLf & _
                       "Przyczyny mogą być następujące:  " & vbCrLf & vbCrLf & _
                       "  - zmieniona została nazwa komputera  " & vbCrLf & _
                       "  - brak dostępu do serwera na którym są bazy danych " & vbCrLf & _
                       "  - na serwerze nie jest udostępniony katalog C:\Zalvanix ", vbCritical + vbOKOnly, "Zalvanix")
                Dim ZamknacProgram As Integer
                    
                ' Either answer ends the program. Yes also clears the saved server and instance
                ' names, so the next start finds them empty and shows the server settings panel
                ' again.
                ZamknacProgram = MsgBox("Czy chcesz skorygować ustawienia programu ?  ", vbYesNo, "Zalvanix")
                If ZamknacProgram = vbNo Then
                    End
                ElseIf ZamknacProgram = vbYes Then
                    SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "")
                    SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "")
                    End
                End If
            End If
        End If

        ' The Hotel and Rptxt subfolders follow the same rule as the main folder: they are created
        ' when local; otherwise the program ends with a message.
        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow & "\Hotel") Then
            If Mid(FolderPlikow, 1, 3) = "C:\" Then
                My.Computer.FileSystem.CreateDirectory(FolderPlikow & "\Hotel")
                ' Opening in Append mode and closing at once creates an empty tworzenie_baz.txt.
                ' This marker stands for a fresh local install. Database creation below is allowed
                ' only while it exists, and it is deleted after the table setup has run.
                FileOpen(1, FolderPlikow & "\Hotel\" & "tworzenie_baz.txt", OpenMode.Append)
                FileClose(1)
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\Hotel\" & "Proszę sprawdzić na serwerze czy taki katalog istnieje", vbCritical + vbOKOnly, "Zalvanix")
                End
            End If
        End If

        If Not My.Computer.FileSystem.DirectoryExists(FolderPlikow & "\Rptxt") Then
            If Mid(FolderPlikow, 1, 3) = "C:\" Then
                My.Computer.FileSystem.CreateDirectory(FolderPlikow & "\Rptxt")
            Else
                MsgBox("Nie można odnaleźć katalogu C:\Zalvanix\Rptxt\" & "Proszę sprawdzić na serwerze czy taki katalog istnieje", vbCritical + vbOKOnly, "Zalvanix")
                End
            End If
        End If

        ' DEMO builds skip the licence check. Otherwise Zabezpieczenie_elarminit sets Elarminit.
        ' "error" shows Komunikat_int and ends the program. "czekaj" shows the RamkaSecure panel
        ' and stops the sequence here. Any other value shows the PIN panel and continues.
        If Jaki_Rodzaj_programu = "DEMO" Then
        Else
            Call Zabezpieczenie_elarminit()
            If Elarminit = "error" Then
                RamkaPIN.Visible = False
                MsgBox(Komunikat_int, vbOKOnly + vbCritical, "Zalvanix")
                Me.Close()
                End
            ElseIf Elarminit = "czekaj" Then
                RamkaPIN.Visible = False
                RamkaSecure.Visible = True
                Exit Sub
            Else
                RamkaPIN.Visible = True
            End If
        End If

        'ustawienie parametrow czytnika
        RodzajCzytnika = GetSetting((My.Application.Info.Title), "Properties", "RodzajCzytnika", "")
        ' Card reader settings are read under the application title, not under Zalvanix like the
        ' server settings. Type "0" clears the reader and its port. Type "3" reads the saved port
        ' again and sets CzytnikKart to an empty string.
        Port = GetSetting((My.Application.Info.Title), "Properties", "Port", "")
        PortCz = GetSetting((My.Application.Info.Title), "Properties", "PortCz", "")
        If RodzajCzytnika = "0" Then
            CzytnikKart = Nothing
            PortCz = ""
        ElseIf RodzajCzytnika = "3" Then
            PortCz = GetSetting((My.Application.Info.Title), "Properties", "PortCz", "")
            CzytnikKart = ""
        End If

        StatusPin = "0"

        RamkaPIN.Location = New Point(0, 0)
        RamkaNowyPin.Location = New Point(0, 0)
        Me.Refresh()

        Autonumer = "99999"
        ' Shows the server name that the connection string was built from.
        NapisSerwer.Text = "serwer: " & Nazwa_serwera

        ' The connection stays open through the schema checks, the calendar fill and the PIN
        ' lookup, and is closed at Start1. If Open fails, the error is skipped and State remains
        ' 0.
        Dim cn As New ADODB.Connection
        cn = New ADODB.ConnectionClass
        cn.Open(string_bazy) 'otwieranie bazy danych

        Dim StatePol As Integer
        StatePol = cn.State

        ' State 0 means the database could not be opened, and the user may create a new one. Every
        ' outcome of this branch ends the program, so a newly created database gets its tables on
        ' the next start.
        If StatePol = 0 Then
            MsgBox("Brak dostępu do bazy danych", vbCritical, "Zalvanix")
            cn.Close()
            CzyJest = MsgBox("Program nie może odnaleźć pliku bazy danych" & vbCrLf & "Czy chcesz otworzyć nową bazę?", vbYesNo, "Zalvanix")
            If CzyJest = vbYes Then
                If RodzajBaz = "MDB" Then
                    ' Creation needs the tworzenie_baz.txt marker. For MDB, the Wz.mdb template is
                    ' copied into FolderPlikow as zalvanix.mdb.
                    If My.Computer.FileSystem.FileExists(FolderPlikow & "\Hotel\" & "tworzenie_baz.txt") Then
                        FileCopy(My.Computer.FileSystem.CurrentDirectory & "\Wz.mdb", FolderPlikow & "\zalvanix.mdb")
                    Else
                        MsgBox("Brak pliku tworzenie_baz.txt", vbCritical, "Zalvanix")
                        End
                    End If
                ElseIf RodzajBaz = "SQL" Then
                    If My.Computer.FileSystem.FileExists(FolderPlikow & "\Hotel\" & "tworzenie_baz.txt") Then
                        ' The drop runs before the create, so any existing zalvanix database on
                        ' the server is replaced. This is reached only while the marker file
                        ' exists.
                        Dim sqlStr As String = "IF EXISTS (SELECT * FROM  master..sysdatabases WHERE Name = 'zalvanix')" & vbCrLf & _
                                               "DROP DATABASE zalvanix" & vbCrLf & _
                                               "CREATE DATABASE zalvanix"

                        ' The drop and create go through SqlClient with cnStrTworzenieBazy rather
                        ' than string_bazy, whose Initial Catalog is the very database being
                        ' dropped.
                        Dim conn As New SqlClient.SqlConnection(cnStrTworzenieBazy)
                        Dim comm As New SqlClient.SqlCommand(sqlStr, conn)
                        conn.Open()
                        comm.ExecuteNonQuery()
                        conn.Close()
                    Else
                        MsgBox("Brak pliku tworzenie_baz.txt", vbCritical, "Zalvanix")
                        End
                    End If
                End If
            Else
                End
            End If
            ' The marker is still present at this point, so the restart creates the tables and
            ' then removes it.
            MsgBox("Baza została utworzona, proszę ponownie uruchomić program", vbOKOnly + vbInformation, "Zalvanix")
            End
        End If

        ' Each table check below follows the same pattern: open SELECT * on a static cursor, keep
        ' its State, close it, and create the table when the State is 0.
        Dim btr1 As String = "SELECT * FROM hotelgate"
        'utworzenie 1 tablicy
        Dim rs1 As New ADODB.Recordset
        rs1.ActiveConnection = cn
        rs1.Open(btr1, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim State1 As Integer
        State1 = rs1.State

        rs1.Close()

        If State1 = 0 Then
            Dim sqlcomm As Object
            sqlcomm = "CREATE TABLE hotelgate (Lp int IDENTITY,Num NVarChar(3) NULL,Nazwa NVarChar(20) NULL," & _
                      "Status NVarChar(3) NULL,Typ NVarChar(8) NULL,Rodzaj NVarChar(5) NULL,Par1 NVarChar(3) NULL,Par2 NVarChar(3) NULL,Par3 NVarChar(3) NULL,Par4 NVarChar(3) NULL,Par5 NVarChar(3) NULL," & _
                      "Par6 NVarChar(3) NULL,Transmisja NVarChar(20) NULL,Adres NVarChar(20) NULL," & _
                      "Port NVarChar(5) NULL,Ln0 NVarChar(20) NULL,Ln1 NVarChar(20) NULL,Ln2 NVarChar(20) NULL,Ln3 NVarChar(20) NULL,Ln4 NVarChar(20) NULL,Ln5 NVarChar(20) NULL," & _
                      "Ln6 NVarChar(20) NULL,Ln7 NVarChar(20) NULL,Ln00 NVarChar(20) NULL,Ln11 NVarChar(20) NULL,Ln22 NVarChar(20) NULL,Ln33 NVarChar(20) NULL,Ln44 NVarChar(20) NULL,Ln55 NVarChar(20) NULL," & _
                      "Ln66 NVarChar(20) NULL,Ln77 NVarChar(20) NULL,Ln0_rodzaj NVarChar(10) NULL,Ln1_rodzaj NVarChar(10) NULL,Ln2_rodzaj NVarChar(10) NULL,Ln3_rodzaj NVarChar(10) NULL,Ln4_rodzaj NVarChar(10) NULL,Ln5_rodzaj NVarChar(10) NULL,Ln6_rodzaj NVarChar(10) NULL,Ln7_rodzaj NVarChar(10) NULL)"
            cn.Execute(sqlcomm)
        Else
            Dim sqlcomm As String
            sqlcomm = ""
            ' An existing hotelgate is upgraded in place: Port, Rodzaj and Ln0_rodzaj to
            ' Ln7_rodzaj are added, and Wjazd, HI and LO are dropped. Any statement whose change
            ' is already made fails and is skipped.
            sqlcomm = "ALTER TABLE hotelgate ADD Port NVarChar(5) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Rodzaj NVarChar(5) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln0_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln1_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln2_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln3_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln4_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln5_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln6_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate ADD Ln7_rodzaj NVarChar(10) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate DROP COLUMN Wjazd"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate DROP COLUMN HI"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotelgate DROP COLUMN LO"
            cn.Execute(sqlcomm)
        End If
        Dim btr As String = "SELECT * FROM hotel"
        'utworzenie 1 tablicy
        Dim rs As New ADODB.Recordset
        rs.ActiveConnection = cn
        rs.Open(btr, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim State2 As Integer
        State2 = rs.State
        If rs.State = 1 Then
            ' A NumKarty column defined with 8 characters is widened to 14, the same width as
            ' NrKarty in hotelraport. For example, a 14-character card number fits only after this
            ' change. The recordset is closed before the ALTER and reopened afterwards, then
            ' closed again just below.
            If rs.Fields("NumKarty").DefinedSize = "8" Then
                rs.Close()
                cn.Execute("ALTER TABLE hotel ALTER COLUMN NumKarty NVarChar(14)")
                rs.Open("hotel", cn, CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            End If
        End If
        rs.Close()

        ' A missing hotel table is created with columns L0 to L15. An existing table gets the same
        ' sixteen L columns added, and each ADD that meets an existing column is skipped.
        If State2 = 0 Then
            Dim sqlcomm As String
            sqlcomm = "CREATE TABLE hotel (Lp int IDENTITY,Nazwisko NVarChar(50) NULL,NumKarty NVarChar(14) NULL,Typ NVarChar(2) NULL," & _
                      "Wazna NVarChar(10) NULL,PinStatus NVarChar(2) NULL,PinKod NVarChar(30) NULL,PinKarta NVarChar(10) NULL," & _
                      "L0 NVarChar(8) NULL,L1 NVarChar(8) NULL,L2 NVarChar(8) NULL,L3 NVarChar(8) NULL,L4 NVarChar(8) NULL,L5 NVarChar(8) NULL,L6 NVarChar(8) NULL,L7 NVarChar(8) NULL," & _
                      "L8 NVarChar(8) NULL,L9 NVarChar(8) NULL,L10 NVarChar(8) NULL,L11 NVarChar(8) NULL,L12 NVarChar(8) NULL,L13 NVarChar(8) NULL,L14 NVarChar(8) NULL,L15 NVarChar(8) NULL)"
            cn.Execute(sqlcomm)
        Else
            Dim sqlcomm As String
            sqlcomm = "ALTER TABLE hotel ADD L0 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L1 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L2 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L3 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L4 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L5 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L6 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L7 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L8 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L9 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L10 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L11 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L12 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L13 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L14 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
            sqlcomm = "ALTER TABLE hotel ADD L15 NVarChar(8) NULL"
            cn.Execute(sqlcomm)
        End If

        Dim utworzony As String
        utworzony = ""

        Dim btr10 As String = "SELECT * FROM hotelraport"
        'utworzenie 10 tablicy
        Dim rs10 As New ADODB.Recordset
        rs10.ActiveConnection = cn
        rs10.Open(btr10, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs10.State = 1 Then
            utworzony = rs10.Fields.Count
        End If

        Dim State10 As Integer
        State10 = rs10.State

        rs10.Close()

        If State10 = 0 Then
            Dim sqlcomm As String
            ' hotelraport, rezerwacje, pokoje and piny are only created when missing; existing
            ' copies are not altered.
            sqlcomm = "CREATE TABLE hotelraport (Lp int IDENTITY,NrKarty NVarChar(14) NULL,Data NVarChar(8) NULL,Godzina NVarChar(4) NULL," & _
                      "Linia NVarChar(3) NULL,GS NVarChar(2) NULL,Zdarz NVarChar(2) NULL,Typ NVarChar(2) NULL,Uwagi NVarChar(5) NULL)"
            cn.Execute(sqlcomm)
        End If

        Dim btr8 As String = "SELECT * FROM rezerwacje"
        'utworzenie 5 tablicy
        Dim rs8 As New ADODB.Recordset
        rs8.ActiveConnection = cn
        rs8.Open(btr8, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim State8 As Integer
        State8 = rs8.State

        rs8.Close()

        If State8 = 0 Then
            Dim sqlcomm As String
            sqlcomm = "CREATE TABLE rezerwacje (Lp int IDENTITY,Data NVarChar(20) NULL,Dz_tyg NVarChar(2) NULL," & _
                      "L00G0 NVarChar(8) NULL,L00G1 NVarChar(8) NULL,L00G2 NVarChar(8) NULL,L00G3 NVarChar(8) NULL,L00G4 NVarChar(8) NULL,L00G5 NVarChar(8) NULL,L00G6 NVarChar(8) NULL,L00G7 NVarChar(8) NULL," & _
                      "L01G0 NVarChar(8) NULL,L01G1 NVarChar(8) NULL,L01G2 NVarChar(8) NULL,L01G3 NVarChar(8) NULL,L01G4 NVarChar(8) NULL,L01G5 NVarChar(8) NULL,L01G6 NVarChar(8) NULL,L01G7 NVarChar(8) NULL," & _
                      "L02G0 NVarChar(8) NULL,L02G1 NVarChar(8) NULL,L02G2 NVarChar(8) NULL,L02G3 NVarChar(8) NULL,L02G4 NVarChar(8) NULL,L02G5 NVarChar(8) NULL,L02G6 NVarChar(8) NULL,L02G7 NVarChar(8) NULL," & _
                      "L03G0 NVarChar(8) NULL,L03G1 NVarChar(8) NULL,L03G2 NVarChar(8) NULL,L03G3 NVarChar(8) NULL,L03G4 NVarChar(8) NULL,L03G5 NVarChar(8) NULL,L03G6 NVarChar(8) NULL,L03G7 NVarChar(8) NULL)"
            cn.Execute(sqlcomm)
        End If

        Dim btr11 As String = "SELECT * FROM goscie"
        'utworzenie 11 tablicy
        Dim rs11 As New ADODB.Recordset
        rs11.ActiveConnection = cn
        rs11.Open(btr11, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim State11 As Integer
        State11 = rs11.State

        rs11.Close()

        If State11 = 0 Then
            Dim sqlcomm As String
            sqlcomm = "CREATE TABLE goscie (Lp int IDENTITY,Data NVarChar(10) NULL,Dni NVarChar(3) NULL,Numer NVarChar(10) NULL,Pokoj NVarChar(5) NULL," & _
                      "Nazwisko NVarChar(40) NULL,Dokument NVarChar(20) NULL,Firma NVarChar(40) NULL,Kod NVarChar(8) NULL,Miasto NVarChar(40) NULL,Adres NVarChar(40) NULL,Nip NVarChar(15) NULL,Telefon NVarChar(20) NULL,Mail NVarChar(40) NULL)"
            cn.Execute(sqlcomm)
        Else
            Dim sqlcomm As String
            ' Only the Mail column is added to an existing goscie table.
            sqlcomm = "ALTER TABLE goscie ADD Mail NVarChar(40) NULL"
            cn.Execute(sqlcomm)
        End If

        Dim btr13 As String = "SELECT * FROM pokoje"
        'utworzenie 13 tablicy
        Dim rs13 As New ADODB.Recordset
        rs13.ActiveConnection = cn
        rs13.Open(btr13, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim State13 As Integer
        State13 = rs13.State

        rs13.Close()

        If State13 = 0 Then
            Dim sqlcomm As String
            sqlcomm = "CREATE TABLE pokoje (Lp int IDENTITY,Numer NVarChar(5) NULL,Osob NVarChar(5) NULL,Opis NVarChar(20) NULL,Status NVarChar(3) NULL," & _
                      "Typ NVarChar(2) NULL,IP NVarChar(20) NULL,GS NVarChar(2) NULL,Temp NVarChar(2) NULL)"
            cn.Execute(sqlcomm)
        End If

        Dim btr16 As String = "SELECT * FROM piny"
        'utworzenie 16 tablicy
        Dim rs16 As New ADODB.Recordset
        rs16.ActiveConnection = cn
        rs16.Open(btr16, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        Dim State16 As Integer
        State16 = rs16.State

        rs16.Close()

        If State16 = 0 Then
            Dim sqlcomm As String
            sqlcomm = "CREATE TABLE piny (Lp int IDENTITY,Data NVarChar(10) NULL,Skr_numer NVarChar(2) NULL," & _
                      "Pin NVarChar(4) NULL,Dep_linia NVarChar(2) NULL,Dep_AdresBR NVarChar(15) NULL,Dep_PortBR NVarChar(6) NULL)"
            cn.Execute(sqlcomm)
        End If

        'jeżeli był utworzony plik tworzenie_baz. to go skasować
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\Hotel\" & "tworzenie_baz.txt") Then
            ' The marker is removed only after every table check above has run. A start that ended
            ' earlier, such as right after creating the database, leaves the marker for the next
            ' start.
            Kill(FolderPlikow & "\Hotel\" & "tworzenie_baz.txt")
        End If

        Dim dat As DateTime = DateTime.Now
        ' Dates are stored as yyyy-MM-dd text. Adding 100 and taking two characters from position
        ' 2 pads with a zero: month 3 gives 103, then "03"; day 25 gives 125, then "25".
        Dim datastr As String = dat.Year & "-" & Mid(dat.Month + 100, 2, 2) & "-" & Mid(dat.Day + 100, 2, 2)
        ' LIKE without wildcards acts as an exact match on the text date.
        Dim vKey As String = "SELECT * FROM rezerwacje  WHERE [Data] LIKE '" & datastr & "' ORDER BY Lp"
        'utworzenie 1 tablicy
        Dim rs18 As New ADODB.Recordset
        rs18.ActiveConnection = cn
        rs18.Open(vKey, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs18.State = 1 Then
            ' No row for today means the current year's calendar is missing. One row per day is
            ' then added from 1 January, with Data holding the text date and Dz_tyg the DayOfWeek
            ' value, where Sunday is 0.
            If rs18.RecordCount = 0 Then
                Dim dat2 As Date = dat.Year & "-01-01"
                ' The loop allows 367 passes but exits after writing 31 December, which gives 365
                ' rows, or 366 in a leap year.
                For i = 1 To 367
                    rs18.AddNew()
                    rs18.Fields("Data").Value = dat2.Year & "-" & Mid(dat2.Month + 100, 2, 2) & "-" & Mid(dat2.Day + 100, 2, 2)
                    rs18.Fields("Dz_tyg").Value = dat2.DayOfWeek
                    rs18.Update()
                    If dat2 = dat.Year & "-12-31" Then
                        Exit For
                    Else
                        dat2 = dat2.AddDays(1)
                    End If
                Next
            End If
        End If
        rs18.Close()

        ' Next year's calendar is checked in the same way, with a lookup key whose year is one
        ' higher.
        datastr = dat.Year + 1 & "-" & Mid(dat.Month + 100, 2, 2) & "-" & Mid(dat.Month + 100, 2, 2)
        Dim vKey1 As String = "SELECT * FROM rezerwacje  WHERE [Data] LIKE '" & datastr & "' ORDER BY Lp"
        'utworzenie 1 tablicy
        Dim rs19 As New ADODB.Recordset
        rs19.ActiveConnection = cn
        rs19.Open(vKey1, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        If rs19.State = 1 Then
            If rs19.RecordCount = 0 Then
                ' The next year is filled from 1 January to 31 December with the same text date
                ' and day-of-week values.
                Dim dat2 As Date = dat.Year + 1 & "-01-01"
                For i = 1 To 367
                    rs19.AddNew()
                    rs19.Fields("Data").Value = dat2.Year & "-" & Mid(dat2.Month + 100, 2, 2) & "-" & Mid(dat2.Day + 100, 2, 2)
                    rs19.Fields("Dz_tyg").Value = dat2.DayOfWeek
                    rs19.Update()
                    If dat2 = dat.Year + 1 & "-12-31" Then
                        Exit For
                    Else
                        dat2 = dat2.AddDays(1)
                    End If
                Next
            End If
        End If
        rs19.Close()

        'sprawdzanie czy przypadkiem nie ma do wykonania rozkazow z innych programow
        If My.Computer.FileSystem.DirectoryExists("C:\Zalvanix\Hotel\Wykonaj") Then
            If My.Computer.FileSystem.FileExists("C:\Zalvanix\Hotel\Wykonaj\wykonaj.txt") Then
                GoTo Start1
            End If
        End If

        Dim ileRecordSet As Integer
        ileRecordSet = "0"

        Dim rsWe As New ADODB.Recordset
        rsWe.ActiveConnection = cn
        rsWe.Open("SELECT * FROM hotel ORDER BY Lp", cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' On an empty table, MoveLast fails, the error is skipped and the count stays 0.
        rsWe.MoveLast()
        ileRecordSet = rsWe.RecordCount
        rsWe.Close()

        ' An empty hotel table hides the PIN panel and skips the PinStatus lookup.
        If ileRecordSet = "0" Then
            RamkaPIN.Visible = False
            Me.Refresh()
            GoTo Start1
        End If

        Dim vKey6 As String = "SELECT * FROM hotel WHERE [PinStatus] = '0' ORDER BY Lp"
        'utworzenie 1 tablicy
        Dim rs6 As New ADODB.Recordset
        rs6.ActiveConnection = cn
        rs6.Open(vKey6, cn, CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Any card with PinStatus '0' brings up the PIN panel at the top-left, with TimerPinKod
        ' running and the cursor in TextPin. CzasPin is reset to "0" first.
        If rs6.RecordCount > 0 Then
            CzasPin = "0"
            RamkaPIN.Visible = True
            RamkaSecure.Visible = False

            RamkaPIN.Location = New Point(0, 0)
            TimerPinKod.Enabled = True
            TextPin.Focus()
        Else
            RamkaPIN.Visible = False
            Me.Refresh()
        End If

        rs6.Close()

' Start1 is reached by normal flow and by both GoTo jumps. In every case the connection is closed
' and released before the command file is handled.
Start1:
        'usuwanie zarejestrowanych bazy
        cn.Close()
        cn = Nothing

        'sprawdzanie czy przypadkiem nie ma do wykonania rozkazów z innych programów
        If My.Computer.FileSystem.DirectoryExists("C:\Zalvanix\Hotel\Wykonaj") Then
            If My.Computer.FileSystem.FileExists("C:\Zalvanix\Hotel\Wykonaj\wykonaj.txt") Then
                On Error Resume Next


                RamkaPIN.Visible = False
                Me.Refresh()

                ' After Wspolpraca_z_innymi_programami runs, the command file is deleted, since
                ' its presence is what triggers this branch on the next start. The program then
                ' ends instead of staying open.
                Call Wspolpraca_z_innymi_programami()

                Kill("C:\Zalvanix\Hotel\Wykonaj\wykonaj.txt")
                End


            End If
        End If

    End Sub

End Class
End Namespace
