' Sets up the start form when it loads. It moves two group boxes to the form's corner and
' minimizes the form when a trigger file exists on disk. It fixes the edition and version values.
' From the edition code it fills the database kind, seat type and other edition settings, plus the
' name and version labels. It then reads the Windows text scaling value from the current user's
' registry and warns when enlarged characters are set. Last, it starts a timer, so the timer's
' work begins only after all of this is in place.
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports ADODB

Namespace Hotel
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that handlers in the partial class can attach to
    ''' them through Handles clauses.
    ''' </summary>
    Public WithEvents RamkaPIN As System.Windows.Forms.GroupBox
    Public WithEvents Klawisz_Czytaj_Pin As System.Windows.Forms.Button
    Public WithEvents TextPin As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents NapisWersja As System.Windows.Forms.Label
    Public WithEvents NiebieskaPlansza As System.Windows.Forms.Label
    Public WithEvents RamkaSecure As System.Windows.Forms.GroupBox
    Public WithEvents Klawisz_potwierdzenie As System.Windows.Forms.Button
    Public WithEvents Text_info As System.Windows.Forms.TextBox
    Public WithEvents Text_rozb As System.Windows.Forms.TextBox
    Public WithEvents Text_blok As System.Windows.Forms.TextBox
    Public WithEvents NapisRodzaj As System.Windows.Forms.Label
    Public WithEvents RamkaNowyPin As System.Windows.Forms.GroupBox
    Public WithEvents TextPowtorzPin As System.Windows.Forms.TextBox
    Public WithEvents Klawisz_Zapisz_Pin As System.Windows.Forms.Button
    Public WithEvents TextNowyPin As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents NapisSerwer As System.Windows.Forms.Label
    Public WithEvents NapisZalogowany As System.Windows.Forms.Label
    Public WithEvents Ramka_Serwer As System.Windows.Forms.GroupBox
    Public WithEvents txtNazwa_SQL As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Klawisz_zapisz_nazwe_serwera As System.Windows.Forms.Button
    Public WithEvents txtNazwa_serwera As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label

    Private Sub Start_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any runtime error from here on is ignored, and execution continues with the next
        ' statement. For example, if the registry key below cannot be opened, RK is Nothing and
        ' the GetValue and Close calls fail silently. The scaling value then stays empty and no
        ' warning appears.
        On Error Resume Next
        ' Both group boxes are placed at the top-left corner of the form, so whichever one is
        ' shown takes the same spot.
        Me.RamkaSecure.Location = New System.Drawing.Point(0, 0)
        Me.RamkaPIN.Location = New System.Drawing.Point(0, 0)

        Dim RK As Microsoft.Win32.RegistryKey
        Dim NewValueR As String
        Dim WartosciczczB As String

        ' The form starts minimized only when both the folder and the wykonaj.txt file inside it
        ' exist.
        If My.Computer.FileSystem.DirectoryExists("C:\Zalvanix\Hotel\Wykonaj") = True Then
            If My.Computer.FileSystem.FileExists("C:\Zalvanix\Hotel\Wykonaj\wykonaj.txt") = True Then
                Me.WindowState = FormWindowState.Minimized
            End If
        End If

        ' Only the last assignment counts, so the edition is MDB and the DEMO branch below is not
        ' taken. The DEMO line must come last for that branch to run.
        Jaki_Rodzaj_programu = "DEMO"
        Jaki_Rodzaj_programu = "MDB"  'MDB lub SQL
        RodzajProgramu_KOD = "58"

        ' Only the last suffix assignment counts, so it ends as .04. The version label joins date
        ' and suffix directly, so 20160215 and .04 give 20160215.04.
        WersjaProgramu = "20160215"
        WersjaProgramuOpcja = ".01" 'data to .05 wczytuje pliki
        WersjaProgramuOpcja = ".02"  'data to .06 jest modem wsystem -start_load
        WersjaProgramuOpcja = ".03"  'data to .07 zmiana komunikatu
        WersjaProgramuOpcja = ".04"  'data to .08 odwrócenie linii CMP

        ' The DEMO edition disables the reception and administration buttons and shows the three
        ' test buttons. Every other edition hides those test buttons.
        If Jaki_Rodzaj_programu = "DEMO" Then
            Me.Klawisz_Recepcja.Enabled = False
            Me.Klawisz_Administracja.Enabled = False

            RodzajBaz = "MDB"
            RodzajWersja = "pelna"    'proba - demo
            RodzajStanowisk = "jednostanowiskowy"  'proba - demo
            RodzajOsob = "dowolna"  'proba - demo
            RodzajPrzejsc = "dowolna"  'proba - demo
            Me.NapisRodzaj.Text = "Hotel DEMO"

            Me.Klawisz_test_recepcja_160.Visible = True
            Me.Klawisz_test_recepcja_163.Visible = True
            Me.Klawisz_test_recepcja_165.Visible = True

            Me.NapisWersja.Text = "wersja: " & WersjaProgramu & WersjaProgramuOpcja
        Else
            Me.Klawisz_test_recepcja_160.Visible = False
            Me.Klawisz_test_recepcja_163.Visible = False
            Me.Klawisz_test_recepcja_165.Visible = False
            ' The edition code picks the settings. Codes 54, 56, 57 and 58 use an MDB database on
            ' a single station, and 59, 60 and 61 use SQL on a network; each code has its own name
            ' and version prefix. With code 58 the labels read Hotel_165 and wersja:
            ' M5.20160215.04. A code outside this list leaves the edition settings and both labels
            ' unchanged.
            If RodzajProgramu_KOD = "54" Then
                RodzajBaz = "MDB"
                RodzajWersja = "pelna"
                RodzajStanowisk = "jednostanowiskowy"
                RodzajOsob = "dowolna"
                RodzajPrzejsc = "dowolna"
                Me.NapisRodzaj.Text = "Hotel_S"
                Me.NapisWersja.Text = "wersja: S0." & WersjaProgramu & WersjaProgramuOpcja
            Else
                If RodzajProgramu_KOD = "56" Then
                    RodzajBaz = "MDB"
                    RodzajWersja = "pelna"
                    RodzajStanowisk = "jednostanowiskowy"
                    RodzajOsob = "dowolna"
                    RodzajPrzejsc = "dowolna"
                    Me.NapisRodzaj.Text = "Hotel_160"
                    Me.NapisWersja.Text = "wersja: M0." & WersjaProgramu & WersjaProgramuOpcja
                Else
                    If RodzajProgramu_KOD = "57" Then
                        RodzajBaz = "MDB"
                        RodzajWersja = "pelna"
                        RodzajStanowisk = "jednostanowiskowy"
                        RodzajOsob = "dowolna"
                        RodzajPrzejsc = "dowolna"
                        Me.NapisRodzaj.Text = "Hotel_163"
                        Me.NapisWersja.Text = "wersja: M3." & WersjaProgramu & WersjaProgramuOpcja
                    Else
                        If RodzajProgramu_KOD = "58" Then
                            RodzajBaz = "MDB"
                            RodzajWersja = "pelna"
                            RodzajStanowisk = "jednostanowiskowy"
                            RodzajOsob = "dowolna"
                            RodzajPrzejsc = "dowolna"
                            Me.NapisRodzaj.Text = "Hotel_165"
                            Me.NapisWersja.Text = "wersja: M5." & WersjaProgramu & WersjaProgramuOpcja
                        Else

                            If RodzajProgramu_KOD = "59" Then
                                RodzajBaz = "SQL"
                                RodzajWersja = "pelna"
                                RodzajStanowisk = "sieciowy"
                                RodzajOsob = "dowolna"
                                RodzajPrzejsc = "dowolna"
                                Me.NapisRodzaj.Text = "Hotel_SQL_160"
                                Me.NapisWersja.Text = "wersja: Q0." & WersjaProgramu & WersjaProgramuOpcja
                            Else
                                If RodzajProgramu_KOD = "60" Then
                                    RodzajBaz = "SQL"
                                    RodzajWersja = "pelna"
                                    RodzajStanowisk = "sieciowy"
                                    RodzajOsob = "dowolna"
                                    RodzajPrzejsc = "dowolna"
                                    Me.NapisRodzaj.Text = "Hotel_SQL_163"
                                    Me.NapisWersja.Text = "wersja: Q3." & WersjaProgramu & WersjaProgramuOpcja
                                Else
                                    If RodzajProgramu_KOD = "61" Then
                                        RodzajBaz = "SQL"
                                        RodzajWersja = "pelna"
                                        RodzajStanowisk = "sieciowy"
                                        RodzajOsob = "dowolna"
                                        RodzajPrzejsc = "dowolna"
                                        Me.NapisRodzaj.Text = "Hotel_SQL_165"
                                        Me.NapisWersja.Text = "wersja: Q5." & WersjaProgramu & WersjaProgramuOpcja
                                    End If
                                End If

                            End If

                        End If
                    End If

                End If
            End If

        End If

        ' Opens the desktop settings key as writable and reads LogPixels, the screen DPI, as a
        ' string. The key is closed right after the read.
        RK = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Control Panel\Desktop\", True)
        WartosciczczB = CStr(RK.GetValue("LogPixels"))
        RK.Close()

        NewValueR = "96"
        ' 96 DPI means 100% scaling and needs no action. The warning appears only for 120 (125%)
        ' and 144 (150%), so any other value, including an empty one, passes without a message.
        If WartosciczczB = NewValueR Then
        Else
            If WartosciczczB = "120" Or WartosciczczB = "144" Then
                MsgBox("Komputer ma ustawioną funkcję wyświetlania powiększonych znaków" & vbNewLine & _
             "dane w tabelach nie będą prawidłowo wyświetlane" & vbNewLine & vbNewLine & _
             "   1.  Proszę zamknąć program" & vbNewLine & _
             "   2.  Wcisnąć prawy przycisk myszy" & vbNewLine & _
             "   3.  Wybrać funkcję Personalizuj" & vbNewLine & _
             "   4.  Następnie funkcję Ekran" & vbNewLine & _
             "   5.  Zaznaczyć 100%", MsgBoxStyle.Information, "Zalvanix")
            End If
        End If

        ' The timer is enabled last, so its tick handler can rely on the edition settings and
        ' labels set above.
        Me.Timer_otwieranie_formy.Enabled = True

    End Sub

End Class
End Namespace
