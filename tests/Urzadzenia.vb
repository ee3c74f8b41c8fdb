Imports System.Diagnostics

''' <summary>
''' Starts and stops the device stand-ins (stubs/devices.sh) for a test: controllers in their own network
''' namespace, reached at 10.77.0.x, and the card reader on /tmp/hotel-reader-app.
''' </summary>
Public Class Urzadzenia
    Implements IDisposable

    Public Const Czytnik As String = "/tmp/hotel-reader-app"
    Private Shared ReadOnly Skrypt As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/devices.sh"))

    ''' <summary>Each controller as TYPE:ADDRESS:PORT[:EVENTS-FILE], e.g. "E1:10.77.0.2:1008".</summary>
    Public Sub New(ParamArray Sterowniki() As String)
        Powloka("stop")
        Powloka("start " & String.Join(" ", Sterowniki))
    End Sub

    ''' <summary>The card lying on the reader stand-in ("" for none).</summary>
    Public Shared Sub Karta(ByVal Numer As String)
        File.WriteAllText("/tmp/hotel-devices/card", Numer)
    End Sub

    ''' <summary>What a controller stand-in logged (the frames it received and what it did).</summary>
    Public Shared Function Dziennik(ByVal Typ As String, ByVal Adres As String, ByVal Port As String) As String
        Return File.ReadAllText("/tmp/hotel-devices/" & Typ & "-" & Adres & "-" & Port & ".log")
    End Function

    Private Shared Sub Powloka(ByVal Argumenty As String)
        Using Proces = Process.Start(New ProcessStartInfo("bash", """" & Skrypt & """ " & Argumenty) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim Wyjscie = Proces.StandardOutput.ReadToEnd()
            Proces.WaitForExit()
            If Proces.ExitCode <> 0 Then Throw New Exception("devices.sh " & Argumenty & ": " & Wyjscie)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Powloka("stop")
    End Sub
End Class
