' Sets up the configuration form on load: the reader type and port come from saved application
' settings, the controller grid is filled from the hotelgate table, and the code port field is
' fixed or unlocked by program code. Both methods use On Error Resume Next, so a failing step is
' skipped and the form still opens.
Namespace Hotel
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Konfiguracja_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Refresh()

    ' A missing setting defaults to "0", so a first run shows no card reader.
    RodzajCzytnika = GetSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "" & CStr(0&))

        If RodzajCzytnika = "0" Then
            CzKart_BRAK.Checked = True : CzKart_USB.Checked = False 'czytnik kart
            CzytnikKart = "" : PortCz = "" : cboPortCz.Text = "" : cboPortCz.Enabled = False
        Else
            ' Any value other than "0" or "3" leaves the checkboxes and port combo as they are.
            If RodzajCzytnika = "3" Then
                CzKart_BRAK.Checked = False : CzKart_USB.Checked = True
                PortCz = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "" & CStr("" & CStr(0&)))

                CzytnikKart = "" : cboPortCz.Text = PortCz : cboPortCz.Enabled = True
            End If
        End If
        ListaDostepnychPortowCom()

        Call Wpisz_nazwy_kontrolerow()

        ' Codes 56, 57, 59 and 60 lock the port at 1007; 54, 58 and 61 unlock it; other codes
        ' leave it unchanged.
        If RodzajProgramu_KOD = "56" Or RodzajProgramu_KOD = "59" Then   'DS2400H
            KodPort.Text = "1007" : KodPort.Enabled = False
        ElseIf RodzajProgramu_KOD = "57" Or RodzajProgramu_KOD = "60" Then   'DS2400S
            KodPort.Text = "1007" : KodPort.Enabled = False
        ElseIf RodzajProgramu_KOD = "58" Or RodzajProgramu_KOD = "61" Then
            KodPort.Enabled = True
        ElseIf RodzajProgramu_KOD = "54" Then
            KodPort.Enabled = True
        End If

    End Sub
    Private Sub Wpisz_nazwy_kontrolerow()
        On Error Resume Next
        Dim SQL As String

        ' Clearing first stops rows from doubling if the grid is loaded again.
        Kontrolery.Rows.Clear()

        SQL = "SELECT * FROM hotelgate ORDER BY Lp" : Dim Argumenty As String = "" : Dim OpcjeOdczytu = ADODB.CursorTypeEnum.adOpenDynamic : Dim OpcjeBlokady = ADODB.LockTypeEnum.adLockOptimistic
        Dim RS_hotelgate As New ADODB.Recordset

        Dim Połączenie_hotelgate As New ADODB.Connection

        Połączenie_hotelgate.Open(string_bazy) : Połączenie_hotelgate.CursorLocation = 3

        RS_hotelgate.ActiveConnection = Połączenie_hotelgate

        RS_hotelgate.Open(SQL, Połączenie_hotelgate, OpcjeOdczytu, OpcjeBlokady)

        ' Rows come in Lp order; the State test ends the loop if the recordset never opened.
        Do While RS_hotelgate.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Not RS_hotelgate.EOF

            Kontrolery.Rows.Add(RS_hotelgate.Fields("Num").Value, RS_hotelgate.Fields("Nazwa").Value)

            RS_hotelgate.MoveNext()

        Loop

        RS_hotelgate.Close()
        Połączenie_hotelgate.Close()

    End Sub

End Class
End Namespace
