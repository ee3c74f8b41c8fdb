''' <summary>
''' Runs the program itself as a child process of a test: "Hotel.Tests.exe start &lt;folder&gt;" starts the
''' program's own Main in that working folder and prints each message box it shows ("MsgBox: ...").
''' </summary>
Public Module Uruchomienie
    Public Sub Main(ByVal Argumenty() As String)
        Directory.SetCurrentDirectory(Argumenty(1))
        Dim Zegar As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler Zegar.Tick, AddressOf Okna.Zamykaj
        Zegar.Start()
        GetType(Hotel.Start).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
    End Sub
End Module
