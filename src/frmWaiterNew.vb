' Lets the user enter a new waiter (name, address, phone and an optional picture) and adds it to
' the waiterInfo table. Key filters from the shared checking module restrict what can be typed. On
' save the name is checked as mandatory and looked up for duplicates, the picture is turned into
' bytes, and a parameterised INSERT runs through clDatabase. The form then refreshes an open
' detail form and clears itself for the next entry.
Namespace Hotel
Public Class frmWaiterNew

    Private Sub frmWaiterNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain
    End Sub

    Private Sub txtWaiterName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaiterName.KeyPress
        CheckPressedKeyForAlphabates(e)
    End Sub

    Private Sub txtContactNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContactNo.KeyPress
        CheckPressedKeyForPhoneNo(e)
    End Sub

    Private Sub cboBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBrowse.Click
        Dim OpenFileD As New OpenFileDialog()
        OpenFileD.Filter = "BMP Files(*.bmp)|*.bmp|Jpg Files (*.jpg)|*.jpg"
        Try
            If (OpenFileD.ShowDialog() = DialogResult.OK) Then
                ' Keep the current picture so it can be disposed only after the new one is shown;
                ' Image.FromFile keeps the file open until the image is disposed.
                Dim oldImage As Image = picWaiter.Image
                picWaiter.Image = Image.FromFile(OpenFileD.FileName)
                If oldImage IsNot Nothing Then oldImage.Dispose()
                txtImagePath.Text = OpenFileD.FileName
            End If
        Catch hi As Exception

            ' Image.FromFile throws for files it cannot decode, so a renamed or corrupt file ends
            ' up here and the old picture stays.
            Prompt("Incorrect file type, please choose correct file.")

        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'check all mandatory fields
        If IsBlankTextBox(txtWaiterName) Then
            Exit Sub
        End If

        Dim cnDatabase As New clDatabase
        Dim result As String = Nothing

        '''''''''''''''''Check for new waiter''''''''''''''''
        Dim str As String = "select waitername from waiterInfo where waitername='" + txtWaiterName.Text.Trim.Replace("'", "''") + "'"

        result = cnDatabase.ReturnSingleValue(str)

        ' A value returned by the lookup means a waiter with the same trimmed name is already
        ' stored.
        If result IsNot Nothing Then
            Prompt("This Waiter is already exist")
            txtWaiterName.Focus()
            Exit Sub
        End If

        'generate Id 
        Dim waiterId As Long = 0

        str = "select max(waiterId) from waiterInfo"
        waiterId = cnDatabase.ReturnSingleValue(str)

        If waiterId = 0 Then
            waiterId = 1
        Else
            waiterId = waiterId + 1
        End If


        'Add waiter in database.

        Dim imageContent As Byte()
        If picWaiter.Image Is Nothing Then
            imageContent = Nothing
        Else
            ' The picture is saved in its own raw format, so a chosen JPG is stored as JPEG bytes
            ' and a BMP as bitmap bytes.
            imageContent = ImageToByteArray(picWaiter.Image)
        End If


        Dim cmSave As New OleDb.OleDbCommand

        Dim Str1 As String = Nothing
        Dim Str2 As String = Nothing

        Str1 = "INSERT INTO waiterInfo(waiterName,waiterImage,address ,PhoneNo) "

        Str2 = "Values(@waiterName, @pictureWaiter, @address, @phoneNo)"
        cmSave.CommandText = Str1 + Str2

        ' OleDb binds parameters by position, not by name, so they must be added in the same order
        ' as the placeholders in the VALUES list.
        cmSave.Parameters.AddWithValue("@waiterName", txtWaiterName.Text.Trim)
        If imageContent IsNot Nothing Then
            cmSave.Parameters.Add("@pictureWaiter", OleDb.OleDbType.LongVarBinary, imageContent.Length).Value = imageContent
        Else
            ' With no picture, a zero-size binary parameter carrying DBNull stores NULL in
            ' waiterImage.
            cmSave.Parameters.Add("@pictureWaiter", OleDb.OleDbType.LongVarBinary, 0).Value = DBNull.Value
        End If
        cmSave.Parameters.AddWithValue("@address", txtAddress.Text.Trim)
        cmSave.Parameters.AddWithValue("@phoneNo", txtContactNo.Text.Trim())


        cnDatabase.ExecuteCommandQuery(cmSave)

        ' Only refresh the detail list if that form has been created and shown; otherwise there is
        ' no list to update.
        If frmWaiterDetail.IsHandleCreated Then
            frmWaiterDetail.fillWaiter()

        End If

        txtWaiterName.Text = ""
        txtAddress.Text = ""
        txtContactNo.Text = ""
        txtImagePath.Text = ""
        ' Detach the picture before disposing it so the PictureBox never paints a disposed image.
        Dim savedImage As Image = picWaiter.Image
        picWaiter.Image = Nothing
        If savedImage IsNot Nothing Then savedImage.Dispose()

        txtWaiterName.Focus()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


End Class
End Namespace
