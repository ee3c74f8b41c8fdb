' Declares the invoice form as a Windows Forms designer partial class: its text boxes, combo
' boxes, group boxes, labels and buttons cover the client, the product and the invoice number. The
' constructor builds these controls through InitializeComponent. Alongside the controls, the class
' keeps counters for printing and one "old" string per client field plus the product name. Dispose
' releases the component container before the base form is disposed.
Imports System.Runtime.InteropServices

Namespace Hotel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Faktury
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses attach event handlers to them. Friend
    ''' access makes them reachable from other code in the same assembly.
    ''' </summary>
    Friend WithEvents txtKodKlienta As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Klient_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKlientUwagi As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKlientAdres As System.Windows.Forms.TextBox
    Friend WithEvents txtKlientMiasto As System.Windows.Forms.TextBox
    Friend WithEvents frmKorektaVAT As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKlientKodPocztowy As System.Windows.Forms.TextBox
    Friend WithEvents txtKlientNIP As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtKlientNazwa As System.Windows.Forms.TextBox
    Friend WithEvents txtDniZaplaty As System.Windows.Forms.TextBox
    Friend WithEvents cboSposobZaplaty As System.Windows.Forms.ComboBox
    Friend WithEvents txtDataFaktury As System.Windows.Forms.TextBox
    Friend WithEvents frmKlient As System.Windows.Forms.GroupBox
    Friend WithEvents txtKlientSzukaj As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Klient_Szukaj As System.Windows.Forms.Button
    Friend WithEvents txtNumerFaktury As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents frmNumerFaktury As System.Windows.Forms.GroupBox
    Friend WithEvents txtProduktNetto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtProduktUpust As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtProduktIlosc As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtProduktNazwa As System.Windows.Forms.TextBox
    Friend WithEvents txtProduktSzukaj As System.Windows.Forms.TextBox
    Friend WithEvents frmProdukt As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Produkt_Szukaj As System.Windows.Forms.Button
    Friend WithEvents cboFunkcje As System.Windows.Forms.ComboBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_FakturaVAT As System.Windows.Forms.Button

    Private KodFaktury As String = "x"
    ''' <summary>
    ''' The string literal "0" is implicitly converted to the integer 0 here, which compiles only
    ''' with Option Strict Off.
    ''' </summary>
    Dim NrRecDruk As Integer = "0"
    Dim Ilosc_rekordow_do_wydrukowania As Integer = "0"
    Dim Strona_Wydruku As Integer = "0"
    Dim NumerDrukowanejFaktury As String

    '*********************************************************************
    '*
    '*       Deklaracja pól:"stare" - po edycji
    '*    
    '*********************************************************************
    Dim oldKodKlienta As String = ""
    ''' <summary>
    ''' These fields start as empty strings rather than Nothing. There is one per client text box
    ''' and one for the product name box, matched by name.
    ''' </summary>
    Dim oldKlientNazwa As String = ""
    Dim oldKlientNIP As String = ""
    Dim oldKlientKodPocztowy As String = ""
    Dim oldKlientMiasto As String = ""
    Dim oldKlientAdres As String = ""
    Dim oldKlientUwagi As String = ""
    Dim oldProduktNazwa As String = ""

    ''' <summary>
    ''' Thread.Sleep blocks the calling thread. When called from the UI thread, the form neither
    ''' repaints nor responds to input for that many milliseconds.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent has run, so this call must
    ''' come before any use of them.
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
            ' The container is disposed only on an explicit Dispose, where disposing is True, and
            ' only when it was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
