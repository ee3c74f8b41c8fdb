Imports System.IO.Ports
Imports System.Math
Imports System.Data.OleDb
Imports System.Management
Imports System.Threading
Imports System.Runtime.InteropServices
Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because it creates and wires
    ''' every WithEvents control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are only disposed when called from Dispose(), not from the finalizer, and
            ' only if the designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Rodzaj_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Adres_BR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Port_BR As System.Windows.Forms.DataGridViewTextBoxColumn

#Region " KLAWISZE "

    Dim S1 As Integer
    Dim S2 As Integer
    Dim S3 As Integer
    Dim S4 As Integer
    Dim S5 As Integer
    Dim S6 As Integer
    Dim S7 As Integer
    Dim S8 As Integer
    Dim S9 As Integer
    Dim S10 As Integer
    Dim S11 As Integer
    Dim S12 As Integer
    Dim S13 As Integer
    Dim S14 As Integer
    Dim S15 As Integer
    Dim S16 As Integer





#End Region

#Region " PORT "

    Dim Przyszlo_LAN As String

#End Region

#Region " EMULATOR "
    Dim AdresBR As String
    Dim PortBR As String
    Dim NazwaBR As String
    Dim StatusBR As String
    Dim TypBR As String
    Dim RodzajBR As String

#End Region

#Region "ZMIENNE"
    ''' <summary>
    ''' The string literal is converted to the Integer 999 when the form is constructed. This only
    ''' compiles with Option Strict off.
    ''' </summary>
    Dim Ktora As Integer = "999"
    ''' <summary>
    ''' Converted from the string to the Integer 99999 at construction, with the same reliance on
    ''' Option Strict being off.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    ''' <summary>
    ''' Converted from the string to the Integer 99 at construction.
    ''' </summary>
    Dim KtoryGS As Integer = "99"
    Dim Karta As String
    Dim Uprawnienia As String
    Dim AdrHI As Integer '4 bity
    Dim AdrLO As Integer '8 bitow
    Dim KodDni As String  '4 bity   'jeżeli tablica Prawa ma być wypełniona jednakowymi danymi w 7 polach, odpowiadającymi 7 dnia tygodnia - to kod, zapisywany pod adres 11b ma wartość 99 (0 wypełniają wolne komórki)
    Dim KodPom As String
    Dim Koniec As String
    ''' <summary>
    ''' Short is signed 16-bit, so a CRC word above &amp;H7FFF must be stored as a negative value.
    ''' For example, &amp;HFFFF (65535) is held as -1. Assigning the Integer 65535 directly raises
    ''' an OverflowException.
    ''' </summary>
    Dim CRC_H As Short  'by przechować 16 bitowe wyniki wyliczania CRC
    Dim CRC_L As Short
    Dim CRC As Short
    Dim Rok As String
    Dim Miesiac As String
    Dim Dzien As String
    Dim Godz As String
    Dim Min As String

    Dim Par_Prz As Short
    Dim Par_Max As Short
    Dim Par_Rez As Short
    Dim Par_Prg As Short
    Dim Par_Blo As Short
    Dim Par_Baj As Short

    Dim Nazwa0 As String
    Dim Nazwa1 As String
    Dim Nazwa2 As String
    Dim Nazwa3 As String
    Dim Nazwa4 As String
    Dim Nazwa5 As String
    Dim Nazwa6 As String
    Dim Nazwa7 As String
    'ustawienia czytnika
    Dim RodzajCzytnika As String
    Dim CzytnikKart As String
    Dim PortCz As String
    '---
    Dim Port As String
    Dim Data_akt As String
    Dim Czas_akt As String

    Dim Rok_zegara As Integer
    Dim Mies_zegara As Integer
    Dim Dzien_zegara As Integer
    Dim Godz_zegara As Integer
    Dim Min_zegara As Integer
    Dim CzasStart As Integer

    Dim Jaka_czynnosc As String = ""
    Dim DataDzisiejsza As String   'dodane na potrzeby wpisów do Kartoteki
    Dim RaportZmian As String    'na potrzeby listingu rozliczenia zmiany
    Dim Pytanie As String   'odpowiedź na zapytanie MODEM'owe po RS
    Dim Odpow As String
    Dim Dana As String

    Dim Adres_HHI As Short
    Dim Adres_HI As Short
    Dim Adres_LO As Short
    Dim TypCentrali As String
#End Region

    Dim Jakie_nazwisko As String = ""
    Dim Ktory_pokoj As String = ""
    Dim KartaNumer As String
    Dim Blad_Odczytu_Danych As String = ""
    Dim LiczbaCCITTdoPoliczenia As String = ""
    ''' <summary>
    ''' Set once when the form is created and not refreshed afterwards. If the form stays open past
    ''' midnight, this still holds the earlier date.
    ''' </summary>
    Dim Dzis As Date = Date.Now()

#Region " API "
    ' -- APISleep jest potrzebne do wstrzymania Action w Timer'ze
    '-- wywołanie wygląda tak:   Sleep(&H3e8)   -  co daje 1 sekundę

    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

#End Region


End Class
End Namespace
