' Stand-in for the USB card reader (a device that can't be had here), on one end of a pseudo-terminal
' pair whose other end the program opens as its PortCz serial port (Czytnik_kart_USB_odczyt_karty).
' To the request EB BB 9B 00 00 00 00 00 it answers with the card lying on it: E5 and 7 card bytes for a
' 14-hex-digit card, EA, one byte the program skips, 4 card bytes and 2 more for an 8-hex-digit card,
' and a card number of zeros when there is none.
'   mono Reader.exe DEVICE CARD      CARD: a card number, or a file holding one, read anew for each request
Module Czytnik
    Sub Main(ByVal args() As String)
        ' Mono's SerialPort can't open a pseudo-terminal (its Open sets DTR with an ioctl that a pty refuses),
        ' so the device end is opened as a plain file, unbuffered.
        Dim Port As New IO.FileStream(args(0), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
        Console.WriteLine("reader on {0}", args(0))
        Dim Bufor As New List(Of Byte)
        Dim Zapytanie() As Byte = {&HEB, &HBB, &H9B, 0, 0, 0, 0, 0}
        Do
            Bufor.Add(CByte(Port.ReadByte()))
            If Bufor(0) <> &HEB Then Bufor.Clear()
            If Bufor.Count < 8 Then Continue Do
            If Not Bufor.SequenceEqual(Zapytanie) Then Bufor.RemoveAt(0) : Continue Do
            Bufor.Clear()
            Dim Karta As String = args(1)
            If IO.File.Exists(Karta) Then Karta = IO.File.ReadAllText(Karta).Trim()
            Dim o As String
            If Karta.Length = 14 Then
                o = "E5" & Karta
            ElseIf Karta.Length = 8 Then
                o = "EA00" & Karta & "0000"
            Else
                o = "EA00000000000000"
            End If
            Dim b(7) As Byte
            For i As Integer = 0 To 7 : b(i) = Convert.ToByte(o.Substring(2 * i, 2), 16) : Next
            Port.Write(b, 0, 8)
            Port.Flush()
            Console.WriteLine("card {0}", o)
        Loop
    End Sub
End Module
