Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Start is the main form. The code writes dates as text through the short date pattern and
        ''' expects the yyyy-MM-dd of a Polish Windows, which mono does not read from the system.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Dim Kultura As Globalization.CultureInfo = CType(Threading.Thread.CurrentThread.CurrentCulture.Clone(), Globalization.CultureInfo)
            Kultura.DateTimeFormat.ShortDatePattern = "yyyy-MM-dd"
            Threading.Thread.CurrentThread.CurrentCulture = Kultura
            Me.MainForm = Global.My.Forms.Start
        End Sub
    End Class
End Namespace
