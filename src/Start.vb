' Declares the state and controls of a Windows Forms window whose designer setup and event
' handlers live in other parts of this partial class. The constructor calls InitializeComponent
' before anything else runs. The many instance fields below are shared by every part of the class.
' Dispose releases the designer's component container before the base form is disposed.
Imports System.Data.DataTable
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Namespace Hotel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Blocks the calling thread for the given number of milliseconds through Thread.Sleep; when
    ''' called on the UI thread, the form handles no messages until it returns.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    Dim sxx As String
    ''' <summary>
    ''' Built once per instance from the local machine name, so it targets that computer's
    ''' SQLEXPRESS named instance and signs in with the Windows account running the program rather
    ''' than a SQL login.
    ''' </summary>
    Protected cnStrTworzenieBazy As String = "Server=" & My.Computer.Name + "\SQLEXPRESS;" & _
                                                      "DataBase=;" & _
                                                      "Integrated Security=SSPI;"

    Dim CzasStart As Integer
    Dim S1, S2, S3, S4, S5, S6, S7, S8, S9, S10, S11, S12, S13, S14, S15, S16 As Integer
    Dim Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A, Od11A, Od12A, Od13A, Od14A, Od15A, Od16A, Od17A, Od18A, Od19A, Od20A, Od21A, Od22A, Od23A, Od24A, Od25A As String
    Dim Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10, Od11, Od12, Od13, Od14, Od15, Od16, Od17, Od18, Od19, Od20, Od21, Od22, Od23, Od24, Od25 As Integer
    Dim Przyszlo_LAN As String
    Dim NazwaBR As String
    Dim StatusBR As String
    Dim TypBR As String
    Dim RodzajBR As String
    Dim KodDni As String
    Dim KodPom As String
    Dim Koniec As String
    Dim JakaCzynnosc As String = ""
    Dim NumerPokoju As String = ""
    Dim WaznaDoDnia As String = ""
    ''' <summary>
    ''' The string literal is converted to the Integer 99999 when the form is constructed; Ktora
    ''' below gets 999 the same way.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    Dim KartaX As String = ""
    Dim Ktora As Integer = "999"
    Dim KtoryGS As String = ""
    Dim AdresBR As String = ""
    Dim PortBR As String = ""
    Dim AdrHI As String = ""
    Dim AdrLO As String = ""
    Dim Karta As String = ""
    Dim Uprawnienia As String = ""
    Dim RodzajCzytnika As String
    Dim CzytnikKart As String
    Dim PortCz As String
    Dim Port As String
    Dim CzasPin As Integer
    Dim KodTymczasowy As String
    Dim CRC_H, CRC_L As Short
    Dim DataDzisiejsza As String
    Dim Elarminit As String
    Dim WersjaProgramu As String
    Dim WersjaProgramuOpcja As String = ""
    Dim Komunikat_int As String = ""
    Dim Dana As String
    Dim Znak As String
    Dim Kd As String
    Dim Kdd As String
    Dim LiczbaCCITTdoPoliczenia As String = ""
    ''' <summary>
    ''' Captured once when the form instance is created, so it keeps that moment and does not
    ''' advance while the form stays open.
    ''' </summary>
    Dim Dzis As Date = Date.Now

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Recepcja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can use controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TimerPinKod As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread, not the UI thread.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Klawisz_Administracja As System.Windows.Forms.Button
    Friend WithEvents Klawisz_test_recepcja_160 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_test_recepcja_163 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_test_recepcja_165 As System.Windows.Forms.Button

End Class
End Namespace
