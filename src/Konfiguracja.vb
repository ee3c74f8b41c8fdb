' Declares the controls and form-level state of a Windows Forms form that is split over several
' partial class files, plus a small blocking-wait helper. The Imports bring the Disk_lib modules
' into scope so the form's code can call their members unqualified. The controls are WithEvents
' fields, so handlers elsewhere in the class can attach to them with Handles clauses. The fields
' in the region hold integers, strings, shorts and a date as instance state, readable and writable
' by every method of the class in any of its partial files.
Imports Disk_lib.Disk_io
Imports Disk_lib.Genpub
Imports Disk_lib.SQL_connect
Imports Disk_lib.Checksum
Imports Disk_lib.DS2401_2430
Imports Disk_lib.DS2401_2430_4_EWID
Imports Disk_lib.DS2401_2430_5_WID
Imports Disk_lib.DS2408_WID
Imports Disk_lib.DS2401_DS2430AB
Imports Disk_lib.Display
Imports Disk_lib.Send_mail
Imports Disk_lib.LAN2020
Imports Disk_lib.Drukarka_ESCP2
Imports Disk_lib.crc_16
Imports Disk_lib.Obsluga_tm_strefy
Imports Disk_lib.Badges

Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from anywhere in the assembly, not only from this form;
    ''' WithEvents lets any method declared with Handles on that control receive its events.
    ''' </summary>
    Friend WithEvents DS2400HLn4_rodzaj As System.Windows.Forms.ComboBox
    Friend WithEvents napis_rodzaj_0 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DS2400H_kasowanie_PIN As System.Windows.Forms.Button
    Friend WithEvents napis_rodzaj_1 As System.Windows.Forms.Label
    Friend WithEvents napis_rodzaj_7 As System.Windows.Forms.Label
    Friend WithEvents napis_rodzaj_3 As System.Windows.Forms.Label
    Friend WithEvents napis_rodzaj_6 As System.Windows.Forms.Label
    Friend WithEvents napis_rodzaj_5 As System.Windows.Forms.Label
    Friend WithEvents napis_rodzaj_2 As System.Windows.Forms.Label
    Friend WithEvents napis_rodzaj_4 As System.Windows.Forms.Label
    ''' <summary>
    ''' This group box and the one below act as containers; controls placed inside them are shown,
    ''' hidden, enabled or disabled together with the box.
    ''' </summary>
    Friend WithEvents Frame2400S As System.Windows.Forms.GroupBox
    Friend WithEvents DS2400S_kasowanie_PIN As System.Windows.Forms.Button
    Friend WithEvents DS2400S_kasowanie_kart As System.Windows.Forms.Button
    Friend WithEvents DS2400S_kasowanie_zdarzen As System.Windows.Forms.Button
    Friend WithEvents DS2400S_czas_zwarcia As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents DS2400SLn3 As System.Windows.Forms.TextBox
    Friend WithEvents DS2400SLn2 As System.Windows.Forms.TextBox
    Friend WithEvents DS2400SLn0 As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents DS2400SLn1 As System.Windows.Forms.TextBox
    Friend WithEvents DS2400HTem1 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem7 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem3 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem6 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem0 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem5 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem2 As System.Windows.Forms.CheckBox
    Friend WithEvents DS2400HTem4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents DS2430_czas_zwarcia As System.Windows.Forms.ComboBox
    Friend WithEvents DS2430_kasowanie_zdarzen As System.Windows.Forms.Button
    Friend WithEvents DS2430Ln0 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln1 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln2 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln3 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln4 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln5 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln6 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430Ln7 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DS2430_kasowanie_kart As System.Windows.Forms.Button
    Friend WithEvents Frame2430 As System.Windows.Forms.GroupBox
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents KodPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents temp_min As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Thread.Sleep blocks the calling thread for the given number of milliseconds. Called on the
    ''' form's own thread, the form processes no messages and does not repaint until it returns; for
    ''' example, Sleep(500) freezes it for half a second.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#Region "zmienne lokalne"
    ''' <summary>
    ''' In a Dim list, every name without its own As clause takes the type of the As that follows
    ''' it, so S1 through S10 are all Integer. Dim at class level declares Private fields, and
    ''' Integer fields start at 0.
    ''' </summary>
    Dim S1, S2, S3, S4, S5, S6, S7, S8, S9, S10 As Integer
    Dim S11, S12, S13, S14, S15, S16 As Integer
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so code that calls methods on them
    ''' before assigning a value must expect Nothing.
    ''' </summary>
    Dim Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A As String
    Dim Od11A, Od12A, Od13A, Od14A, Od15A, Od16A, Od17A, Od18A, Od19A, Od20A As String
    Dim Od21A, Od22A, Od23A, Od24A, Od25A As String
    Dim Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10 As Integer
    Dim Od11, Od12, Od13, Od14, Od15, Od16, Od17, Od18, Od19, Od20 As Integer
    Dim Od21, Od22, Od23, Od24, Od25 As Integer
    Dim Par1, Par2, Par3, Par4, Par5, Par6, Par7, Par8, Par9, Par10 As String
    Dim Par11, Par12, Par13, Par14, Par15, Par16, Par17, Par18, Par19, Par20 As String
    Dim AdresBR, NazwaBR, StatusBR, TypBR As String
    Dim RodzajBR, PortBR As String
    Dim Karta, Uprawnienia As String
    Dim AdrHI, AdrLO As Integer
    Dim Koniec As String
    Dim Nazwa0, Nazwa1, Nazwa2, Nazwa3, Nazwa4, Nazwa5, Nazwa6, Nazwa7, Nazwa00 As String
    Dim Nazwa11, Nazwa22, Nazwa33, Nazwa44, Nazwa55, Nazwa66, Nazwa77 As String
    Dim Ktora As Integer
    Dim RodzajCzytnika, CzytnikKart, PortCz As String
    ''' <summary>
    ''' Short holds values from -32768 to 32767; assigning a larger result, such as an unsigned
    ''' 16-bit value above 32767, raises an overflow exception under default checking.
    ''' </summary>
    Dim CRC, CRC_H, CRC_L As Short
    Dim CzasStart As Integer
    Dim Polecenie As String
    Dim Przyszlo_LAN, KartaX As String
    Dim Blad_Odczytu_Danych As String
    Dim LiczbaCCITTdoPoliczenia As String
    Dim Rodzaj_0, Rodzaj_1, Rodzaj_2, Rodzaj_3, Rodzaj_4, Rodzaj_5, Rodzaj_6, Rodzaj_7 As String
    Dim Data_akt, Czas_akt As String
    ''' <summary>
    ''' These Integer fields start at 0 until code assigns them, so a 0 here means no value has been
    ''' stored yet.
    ''' </summary>
    Dim Rok_zegara, Mies_zegara, Dzien_zegara, Godz_zegara, Min_zegara As Integer
    Dim Par_Prz, Par_Max, Par_Rez, Par_Prg, Par_Blo, Par_Baj As String
    ''' <summary>
    ''' A Date field starts at its default value of midnight, 1 January of year 1, until it is
    ''' assigned.
    ''' </summary>
    Dim Dzis As Date
#End Region
End Class
End Namespace
