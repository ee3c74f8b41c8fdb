Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program's forms on one UI thread of the test process, and answers its message boxes:
''' each box's text is recorded in Komunikaty and the box is closed with the next answer queued in
''' Odpowiedzi (OK when none is queued).
''' </summary>
Public Module Okna
    Public Komunikaty As New List(Of String)
    Public Odpowiedzi As New Queue(Of DialogResult)
    Private Host As Form
    Private WithEvents Zegar As System.Windows.Forms.Timer

    Private Sub Uruchom()
        If Host IsNot Nothing Then Return
        Dim Gotowe As New ManualResetEvent(False)
        Dim Watek As New Thread(Sub()
                                    Baza.Ustaw_kulture()
                                    Host = New Form With {.ShowInTaskbar = False}
                                    Dim Uchwyt = Host.Handle
                                    Zegar = New System.Windows.Forms.Timer With {.Interval = 100}
                                    AddHandler Zegar.Tick, AddressOf Zamykaj
                                    Zegar.Start()
                                    Gotowe.Set()
                                    Application.Run()
                                End Sub)
        Watek.SetApartmentState(ApartmentState.STA)
        Watek.IsBackground = True
        Watek.Start()
        Gotowe.WaitOne()
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it.</summary>
    Public Sub Na_UI(ByVal Akcja As Action)
        Uruchom()
        Dim Blad As Exception = Nothing
        Host.Invoke(Sub()
                        Try
                            Akcja()
                        Catch ex As Exception
                            Blad = ex
                        End Try
                    End Sub)
        If Blad IsNot Nothing Then Throw New Exception(Blad.Message, Blad)
    End Sub

    ''' <summary>Closes the forms an earlier test left open and forgets its messages and answers.</summary>
    Public Sub Sprzatnij()
        Na_UI(Sub()
                  For Each Okno As Form In Application.OpenForms.Cast(Of Form).ToList()
                      If Okno IsNot Host Then Okno.Dispose()
                  Next
              End Sub)
        SyncLock Komunikaty
            Komunikaty.Clear()
        End SyncLock
        Odpowiedzi.Clear()
    End Sub

    ''' <summary>The message boxes recorded since the last call, as one text.</summary>
    Public Function Pobierz_komunikaty() As String
        SyncLock Komunikaty
            Dim Tekst = String.Join(" | ", Komunikaty)
            Komunikaty.Clear()
            Return Tekst
        End SyncLock
    End Function

    Public Sub Zamykaj(ByVal sender As Object, ByVal e As EventArgs)
        For Each Okno As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Okno.GetType().Name = "MessageBoxForm" AndAlso Okno.Visible Then
                Dim Tekst = CStr(Okno.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Okno))
                SyncLock Komunikaty
                    Komunikaty.Add(Tekst)
                End SyncLock
                Console.WriteLine("MsgBox: " & Tekst)
                Okno.DialogResult = If(Odpowiedzi.Count > 0, Odpowiedzi.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    ''' <summary>Calls a routine of a form or class by name, private ones included.</summary>
    Public Function Wywolaj(ByVal Obiekt As Object, ByVal Nazwa As String, ParamArray Argumenty() As Object) As Object
        Dim Metoda = Obiekt.GetType().GetMethod(Nazwa, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
        If Argumenty.Length = 0 AndAlso Metoda.GetParameters().Length = 2 Then Argumenty = {Obiekt, EventArgs.Empty}
        Try
            Return Metoda.Invoke(Obiekt, Argumenty)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Reads a field of a form or class by name, private ones included.</summary>
    Public Function Pole(ByVal Obiekt As Object, ByVal Nazwa As String) As Object
        Return Obiekt.GetType().GetField(Nazwa, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Obiekt)
    End Function
End Module
