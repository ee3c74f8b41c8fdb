Imports System.Globalization.CultureInfo
Imports System.IO.Ports
Imports ADODB

Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Recepcja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates and wires all controls. Until it has run, every WithEvents field
    ''' below is Nothing, and their Handles clauses are not connected.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base Form is disposed even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization. In that case other managed
            ' objects must not be touched, so only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer_wpisanie_rezerwacji As System.Windows.Forms.Timer
    Friend WithEvents R_data As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_rezerwacje As System.Windows.Forms.Button
    Friend WithEvents Klawisz_rezerwacje_zamknij As System.Windows.Forms.Button
    Friend WithEvents R_adres_LO As System.Windows.Forms.TextBox
    Friend WithEvents R_adres_HI As System.Windows.Forms.TextBox
    Friend WithEvents R_adres_HHI As System.Windows.Forms.TextBox
    Friend WithEvents R_gs As System.Windows.Forms.TextBox
    Friend WithEvents R_linia As System.Windows.Forms.TextBox
    Friend WithEvents Tabela_Ogolne As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_temperatura As System.Windows.Forms.Button
    Friend WithEvents Wolny_Do As System.Windows.Forms.DateTimePicker
    Friend WithEvents Klawisz_wpisz_wolny As System.Windows.Forms.Button
    Friend WithEvents Klawisz_sprawdz_wolny As System.Windows.Forms.Button
    Friend WithEvents Klawisz_usun_wolny As System.Windows.Forms.Button
    Friend WithEvents Ramka_wolne As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_rezerwacje_usun As System.Windows.Forms.Button
    Friend WithEvents Bezterminowa As System.Windows.Forms.CheckBox
    Friend WithEvents Klawisz_ktore_pokoje_otwiera_karta As System.Windows.Forms.Button
    Friend WithEvents Klawisz_wyczysc As System.Windows.Forms.Button
    Friend WithEvents cboDaty_pobytu As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_nastepna_rezerwacja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Usun_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_PIN_wszystkie_dni As System.Windows.Forms.Button

    Friend WithEvents Pokoj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rodzaj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Rodzaj_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Adres_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Port_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Pokoj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Rodzaj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_GS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Typ_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Rodzaj_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Adres_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents o_Port_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Klawisz_depozytor As System.Windows.Forms.Button
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NumKarty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The column name contains a non-ASCII letter. The source file must be saved in an encoding
    ''' that keeps it, or the identifier changes.
    ''' </summary>
    Friend WithEvents Ważna As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "--- Definicje zmiennych"
    ''' <summary>
    ''' There are sixteen separate signal fields. Code that walks them has to name each one, because
    ''' they are not an array.
    ''' </summary>
    Private S1 As Integer       'dla sygnalizacji zdarzeń
    Private S2 As Integer       'dla sygnalizacji zdarzeń
    Private S3 As Integer       'dla sygnalizacji zdarzeń
    Private S4 As Integer       'dla sygnalizacji zdarzeń
    Private S5 As Integer       'dla sygnalizacji zdarzeń
    Private S6 As Integer       'dla sygnalizacji zdarzeń
    Private S7 As Integer       'dla sygnalizacji zdarzeń
    Private S8 As Integer       'dla sygnalizacji zdarzeń
    Private S9 As Integer       'dla sygnalizacji zdarzeń
    Private S10 As Integer      'dla sygnalizacji zdarzeń
    Private S11 As Integer      'dla sygnalizacji zdarzeń
    Private S12 As Integer      'dla sygnalizacji zdarzeń
    Private S13 As Integer      'dla sygnalizacji zdarzeń
    Private S14 As Integer      'dla sygnalizacji zdarzeń
    Private S15 As Integer      'dla sygnalizacji zdarzeń
    Private S16 As Integer      'dla sygnalizacji zdarzeń

    ''' <summary>
    ''' There are twenty-five text fields here and twenty-five Integer fields in the next block with
    ''' matching numbers. Keep both sets the same size when adding or removing one.
    ''' </summary>
    Private Od1A As String          'READ DOOR COUNTER STATUS
    Private Od2A As String          'READ DOOR COUNTER STATUS
    Private Od3A As String          'READ DOOR COUNTER STATUS
    Private Od4A As String          'READ DOOR COUNTER STATUS
    Private Od5A As String          'READ DOOR COUNTER STATUS
    Private Od6A As String          'READ DOOR COUNTER STATUS
    Private Od7A As String          'READ DOOR COUNTER STATUS
    Private Od8A As String          'READ DOOR COUNTER STATUS
    Private Od9A As String          'READ DOOR COUNTER STATUS
    Private Od10A As String         'READ DOOR COUNTER STATUS
    Private Od11A As String         'READ DOOR COUNTER STATUS
    Private Od12A As String         'READ DOOR COUNTER STATUS
    Private Od13A As String         'READ DOOR COUNTER STATUS
    Private Od14A As String         'READ DOOR COUNTER STATUS
    Private Od15A As String         'READ DOOR COUNTER STATUS
    Private Od16A As String         'READ DOOR COUNTER STATUS
    Private Od17A As String         'READ DOOR COUNTER STATUS
    Private Od18A As String         'READ DOOR COUNTER STATUS
    Private Od19A As String         'READ DOOR COUNTER STATUS
    Private Od20A As String         'READ DOOR COUNTER STATUS
    Private Od21A As String         'READ DOOR COUNTER STATUS
    Private Od22A As String         'READ DOOR COUNTER STATUS
    Private Od23A As String         'READ DOOR COUNTER STATUS
    Private Od24A As String         'READ DOOR COUNTER STATUS
    Private Od25A As String         'READ DOOR COUNTER STATUS

    Private Od1 As Integer          'READ DOOR COUNTER STATUS
    Private Od2 As Integer          'READ DOOR COUNTER STATUS
    Private Od3 As Integer          'READ DOOR COUNTER STATUS
    Private Od4 As Integer          'READ DOOR COUNTER STATUS
    Private Od5 As Integer          'READ DOOR COUNTER STATUS
    Private Od6 As Integer          'READ DOOR COUNTER STATUS
    Private Od7 As Integer          'READ DOOR COUNTER STATUS
    Private Od8 As Integer          'READ DOOR COUNTER STATUS
    Private Od9 As Integer          'READ DOOR COUNTER STATUS
    Private Od10 As Integer         'READ DOOR COUNTER STATUS
    Private Od11 As Integer         'READ DOOR COUNTER STATUS
    Private Od12 As Integer         'READ DOOR COUNTER STATUS
    Private Od13 As Integer         'READ DOOR COUNTER STATUS
    Private Od14 As Integer         'READ DOOR COUNTER STATUS
    Private Od15 As Integer         'READ DOOR COUNTER STATUS
    Private Od16 As Integer         'READ DOOR COUNTER STATUS
    Private Od17 As Integer         'READ DOOR COUNTER STATUS
    Private Od18 As Integer         'READ DOOR COUNTER STATUS
    Private Od19 As Integer         'READ DOOR COUNTER STATUS
    Private Od20 As Integer         'READ DOOR COUNTER STATUS
    Private Od21 As Integer         'READ DOOR COUNTER STATUS
    Private Od22 As Integer         'READ DOOR COUNTER STATUS
    Private Od23 As Integer         'READ DOOR COUNTER STATUS
    Private Od24 As Integer         'READ DOOR COUNTER STATUS
    Private Od25 As Integer         'READ DOOR COUNTER STATUS

    ''' <summary>
    ''' These hold the last values taken from a BR. They are overwritten by each new read and are
    ''' not kept per device.
    ''' </summary>
    Private Przyszlo_LAN As String  'dane LAN
    Private AdresBR As String       'dane z BR(adres)
    Private PortBR As String        'dane z BR(numer portu)
    Private NazwaBR As String       'dane z BR(typ(rodzaj))
    Private TotalCCITT16 As Integer
    Private TerazMsgBox As Boolean
    Private StatusBR As String      'dane z BR(status)
    Private TypBR As String         'dane z BR(typ(rodzaj))
    Private RodzajBR As String      'dane z BR(typ(rodzaj))

    ''' <summary>
    ''' The string literal is converted to the Integer 999 when the form is constructed. This
    ''' compiles only while Option Strict is Off, and the same holds for the next two fields.
    ''' </summary>
    Private Ktora As Integer = "999"
    Private Autonumer As Integer = "99999"
    Private KtoryGS As Integer = "99"
    Private Karta As String
    Private Uprawnienia As String
    Private AdrHI As Integer
    Private AdrLO As Integer
    ''' <summary>
    ''' With no As clause this field is Object. Every use of it is late bound and is resolved only
    ''' at run time.
    ''' </summary>
    Private KartaX

    ''' <summary>
    ''' Short holds -32768 to 32767. VB checks integer overflow by default, so assigning a 16-bit
    ''' result above 32767 from an Integer throws OverflowException; for example, 40000 does not
    ''' fit.
    ''' </summary>
    Private CRC_H As Short
    Private CRC_L As Short
    Private CRC As Short
    Private Rok As String
    Private Miesiac As String
    Private Dzien As String
    Private Godz As String
    Private Min As String
    Private Par_Prz As Short
    Private Par_Max As Short
    Private Par_Rez As Short
    Private Par_Prg As Short
    Private Par_Blo As Short
    Private Par_Baj As Short
    Private Nazwa0 As String
    Private Nazwa1 As String
    Private Nazwa2 As String
    Private Nazwa3 As String
    Private Nazwa4 As String
    Private Nazwa5 As String
    Private Nazwa6 As String
    Private Nazwa7 As String
    Private RodzajCzytnika As String
    Private CzytnikKart As String
    Private PortCz As String
    Private Port As String
    Private Data_akt As String
    Private Czas_akt As String
    Private Rok_zegara As Integer
    Private Mies_zegara As Integer
    Private Dzien_zegara As Integer
    Private Godz_zegara As Integer
    Private Min_zegara As Integer
    Private CzasStart As Integer
    ''' <summary>
    ''' These start as "" rather than Nothing, so string members can be called on them before the
    ''' first assignment. Fields without an initializer, such as Karta, start as Nothing, although
    ''' VB's = operator still treats Nothing as equal to "".
    ''' </summary>
    Private Jaka_czynnosc As String = ""
    Private DataDzisiejsza As String
    Private Pytanie As String
    Private Odpow As String
    Private Dana As String
    ''' <summary>
    ''' The three address parts are Short. Text from the R_adres_HHI, R_adres_HI and R_adres_LO
    ''' boxes must convert within the Short range, or the conversion throws.
    ''' </summary>
    Private Adres_HHI As Short
    Private Adres_HI As Short
    Private Adres_LO As Short
    Private TypCentrali As String
    Private Jakie_nazwisko As String = ""
    Private Ktory_pokoj As String = ""
    Private KartaNumer As String
    Private Blad_Odczytu_Danych As String = ""
    Private LiczbaCCITTdoPoliczenia As String = ""

    ''' <summary>
    ''' These hold the same "999" and "99" as Ktora and KtoryGS, but as strings. A comparison with
    ''' the Integer fields therefore relies on implicit conversion.
    ''' </summary>
    Private ogolne_Ktora As String = "999"
    Private ogolne_KtoryGS As String = "99"
    Private ogolne_TypBR As String = ""
    Private ogolne_TransmBR As String = ""
    Private ogolne_AdresBR As String = ""
    Private ogolne_Ktory_pokoj As String = ""
    Private ogolne_PortBR As String = ""
    ''' <summary>
    ''' This flag is compared as text, so every assignment must use exactly the same spelling and
    ''' case as the checks that read it.
    ''' </summary>
    Private Czy_PIN_juz_jest_wpisany As String = "nie"
    ''' <summary>
    ''' This is set once, when the form instance is created. Unless code assigns it again, it keeps
    ''' that moment even after midnight passes while the form stays open.
    ''' </summary>
    Private Dzis As DateTime = DateTime.Now

    ''' <summary>
    ''' This blocks the calling thread for the given milliseconds. Called on the UI thread, the form
    ''' neither repaints nor reacts to input, and WinForms timers do not tick until it returns.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#End Region

End Class
End Namespace
