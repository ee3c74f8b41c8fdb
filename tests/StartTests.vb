Imports System.Diagnostics

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests here share the database helpers and the program's static variables, which is why
''' parallel execution is switched off for the whole assembly.
''' </summary>
Public Class StartTests
    ''' <summary>Runs the program's own Main as a child process in Folder\praca; returns what it printed.</summary>
    Public Shared Function Uruchom_program(ByVal Folder As String, Optional ByVal Sekundy As Integer = 90) As String
        Dim Praca = Path.Combine(Folder, "praca")
        Directory.CreateDirectory(Praca)
        ' The Wz templates are copied from the test output folder into praca, overwriting copies
        ' from a previous run.
        For Each Plik In {"Wz.mdb", "Wz.xls"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Plik), Praca & "\" & Plik, True)
        Next
        ' The test assembly itself is started under mono with the arguments "start" and the work
        ' folder, so the program's Main runs in its own process.
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Hotel.Tests.exe") & """ start """ & Praca & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using Proces = Process.Start(Info)
            ' Reading starts before the wait, so a full output pipe cannot stall the child while
            ' the test waits for it to exit.
            Dim Wyjscie = Proces.StandardOutput.ReadToEndAsync()
            ' With the default of 90 seconds, the wait is 90000 ms. On timeout the process is
            ' killed, and its output so far becomes the exception message.
            If Not Proces.WaitForExit(Sekundy * 1000) Then Proces.Kill() : Throw New TimeoutException(Wyjscie.Result)
            Return Wyjscie.Result
        End Using
    End Function

    <Fact>
    Public Sub Start_bez_pliku_licencji_tworzy_foldery_i_log_i_konczy_sie_komunikatem()
        ' A fresh GUID-named folder keeps each run apart from earlier ones.
        Dim Folder = Path.Combine(Path.GetTempPath(), "hotel-start-" & Guid.NewGuid().ToString("N"))
        Dim Wyjscie = Uruchom_program(Folder)
        Dim Praca = Path.Combine(Folder, "praca")
        Assert.Contains("MsgBox: Plik elarminit.txt", Wyjscie)
        ' Where a C:\ name is not a rooted path, Path.Combine keeps it as one folder name inside
        ' praca, which is where the child created it.
        For Each Katalog In {"C:\Zalvanix", "C:\Zalvanix\Hotel", "C:\Zalvanix\Rptxt"}
            Assert.True(Directory.Exists(Path.Combine(Praca, Katalog)), Katalog)
        Next
        Assert.Contains("Nazwa komputera", File.ReadAllText(Path.Combine(Praca, "C:\zalvanix_log.txt")))
    End Sub

    <Fact>
    Public Sub Archiwum_szuka_zdarzen_w_zakresie_dat_i_po_karcie()
        Baza.Nowa()
        ' Two events fall in January and one in March. The second January row, card 0000000C with
        ' GS 3, appears as "alarm" in column 1. Filtering by card 1A2B3C4D then leaves only its
        ' January event.
        Baza.Dodaj("hotelraport", "NrKarty", "1A2B3C4D", "Data", "20240105", "Godzina", "0930", "Linia", "01", "GS", "2")
        Baza.Dodaj("hotelraport", "NrKarty", "0000000C", "Data", "20240106", "Godzina", "1015", "Linia", "01", "GS", "3")
        Baza.Dodaj("hotelraport", "NrKarty", "1A2B3C4D", "Data", "20240301", "Godzina", "0800", "Linia", "01", "GS", "2")
        Okna.Na_UI(Sub()
                       Dim Okno As New Hotel.Archiwum()
                       Okno.Show()
                       Okno.Od_dnia.Value = New Date(2024, 1, 1)
                       Okno.Do_dnia.Value = New Date(2024, 1, 31)
                       Okno.Klawisz_Szukaj.PerformClick()
                       Assert.Equal(2, Okno.TabelaRp.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                       Assert.Equal("alarm", CStr(Okno.TabelaRp.Rows(1).Cells(1).Value))
                       Okno.txtNumer_karty.Text = "1A2B3C4D"
                       Okno.Klawisz_Szukaj.PerformClick()
                       Assert.Equal(1, Okno.TabelaRp.Rows.Cast(Of DataGridViewRow).Count(Function(w) Not w.IsNewRow))
                       Okno.Dispose()
                   End Sub)
    End Sub
End Class
