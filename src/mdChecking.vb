' Holds shared helpers for the forms: a message-box wrapper with a default title, and blank-field
' checks that prompt, move focus to the field and return True so the caller can stop. It also has
' KeyPress filters that drop disallowed characters by setting Handled, and conversions between
' Image and Byte() for storing pictures in the database. DatabasePath points to hotel.mdb in the
' application's startup folder.
#Region "Imports"
Imports System.IO
#End Region

Namespace Hotel
Module mdChecking

#Region "Constant for Prompt"
    Public msgboxTitle As String = "Employee Information"
    Public DatabasePath As String = Application.StartupPath & "\hotel.mdb"

#End Region

#Region "Checking Functions"


    ''' <summary>
    ''' Default text for the blank-field checks; Prompt's parameter of the same name hides this
    ''' field inside Prompt.
    ''' </summary>
    Private MessageBoxMessage As String = "Can not Leave mandatory field as blank"


    Public Sub Prompt(ByVal MessageBoxMessage As String, Optional ByVal MessageBoxTitle As String = Nothing)
        ' In VB a string compared to Nothing also matches an empty string, so passing "" as the
        ' title also falls back to msgboxTitle.
        If MessageBoxTitle = Nothing Then
            MsgBox(MessageBoxMessage, vbInformation, msgboxTitle)
        Else

            MsgBox(MessageBoxMessage, vbInformation, MessageBoxTitle)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the trimmed text is empty, after showing the custom or default
    ''' message and focusing the box. For example, "   " counts as blank.
    ''' </summary>
    Public Function IsBlankTextBox(ByRef st As TextBox, Optional ByVal PromptMessage As String = Nothing, Optional ByVal MessageBoxTitle As String = Nothing) As Boolean
        If st.Text.Trim = "" Then
            If PromptMessage = Nothing Then
                If MessageBoxTitle = Nothing Then
                    Prompt(MessageBoxMessage)
                Else
                    Prompt(MessageBoxMessage, MessageBoxTitle)
                End If
            Else
                If MessageBoxTitle = Nothing Then
                    Prompt(PromptMessage)
                Else
                    Prompt(PromptMessage, MessageBoxTitle)
                End If

            End If
            st.Focus()
            Return True
        End If
        Return False
    End Function


    Public Function IsBlankComboBox(ByVal st As ComboBox, Optional ByVal PromptMessage As String = Nothing, Optional ByVal MessageBoxTitle As String = Nothing) As Boolean
        If st.Text.Trim = "" Then
            If PromptMessage = Nothing Then
                If MessageBoxTitle = Nothing Then
                    Prompt(MessageBoxMessage)
                Else
                    Prompt(MessageBoxMessage, MessageBoxTitle)
                End If
            Else
                If MessageBoxTitle = Nothing Then
                    Prompt(PromptMessage)
                Else
                    Prompt(PromptMessage, MessageBoxTitle)
                End If

            End If
            st.Focus()
            Return True
        End If
        Return False
    End Function

    Sub CheckPressedKeyForAlphabates(ByVal key As KeyPressEventArgs)
        ' Control characters pass so Backspace still works. Letters, spaces, "." and "&" are
        ' accepted, and anything else, such as "5", is discarded.
        If Not (Char.IsControl(key.KeyChar) Or Char.IsLetter(key.KeyChar) Or Char.IsWhiteSpace(key.KeyChar) Or key.KeyChar = "." Or key.KeyChar = "&") Then
            key.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' str is the box's text before this key. With "12", a "." is accepted. With "12.5", further
    ''' keys go through the no-dot filter, so a second "." is dropped.
    ''' </summary>
    Sub CheckPressedKeyForNumericWithDot(ByVal key As KeyPressEventArgs, ByVal str As String)
        If str.Contains(".") Then
            CheckPressedKeyForNumericWithoutDot(key)
        ElseIf Not (Char.IsControl(key.KeyChar) Or Char.IsNumber(key.KeyChar) Or key.KeyChar = ".") Then
            key.Handled = True
        End If
    End Sub

    Sub CheckPressedKeyForNumericWithoutDot(ByVal key As KeyPressEventArgs)
        If Not (Char.IsControl(key.KeyChar) Or Char.IsNumber(key.KeyChar)) Then
            key.Handled = True
        End If
    End Sub
    Sub CheckPressedKeyForPhoneNo(ByVal key As KeyPressEventArgs)
        If Not (Char.IsControl(key.KeyChar) Or Char.IsNumber(key.KeyChar) Or key.KeyChar = "-" Or key.KeyChar = ",") Then
            key.Handled = True
        End If
    End Sub

    'This fucntion decelare for sending image to the database
    Public Function ImageToByteArray(ByVal ImageIn As Image) As Byte()
        Dim MS As New MemoryStream()
        Dim RF As System.Drawing.Imaging.ImageFormat
        ' RawFormat keeps the image's original encoding instead of re-encoding it to a fixed
        ' format.
        RF = ImageIn.RawFormat
        ImageIn.Save(MS, RF)
        Return MS.ToArray()
    End Function

    'This is use for getting image to the photobox
    Public Function ByteArrayToImage(ByVal ImageArray() As Byte) As Image
        ' The stream is left open because an Image made by Image.FromStream needs its stream for
        ' as long as the image is used.
        Dim MS As New MemoryStream(ImageArray)
        Dim i As Image = Image.FromStream(MS)
        Return i
    End Function

#End Region

End Module
End Namespace
