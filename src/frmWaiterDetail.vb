' Lists every waiter record in a grid, ordered by name, and shows the selected waiter's photo.
' fillWaiter loads the query into the shared ds field and copies each row into the grid, keeping
' the waiter id in the fifth cell, which the image button uses to find the matching row in ds.
Namespace Hotel
Public Class frmWaiterDetail

    Dim ds As DataSet

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub frmWaiterDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
       
        Me.MdiParent = frmMain
        Call fillWaiter()
        
    End Sub


    Public Sub fillWaiter()

        dgvCategory.Rows.Clear()

        Dim objClass As New clDatabase

        If Not ds Is Nothing Then ds.Dispose()

        ds = New DataSet

        ds = objClass.ReturnMultipleValue("select * from waiterInfo order by waitername")

        If ds.Tables(0).Rows.Count > 0 Then

            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                dgvCategory.Rows.Add()
                ' The grid keeps a trailing blank row, so the row just added sits at Count - 2;
                ' after the first Add, Count is 2 and that row is numbered 1.
                dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(0).Value = dgvCategory.Rows.Count - 1
                dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(1).Value = ds.Tables(0).Rows(i)("waiterName")
                dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(2).Value = ds.Tables(0).Rows(i)("address")
                dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(3).Value = ds.Tables(0).Rows(i)("PhoneNo")
                dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(4).Value = ds.Tables(0).Rows(i)("waiterid")

            Next

        End If
        picWaiter.Image = Nothing
    End Sub

    Private Sub btnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Dim r() As DataRow
        If dgvCategory.SelectedRows.Count = 0 Then

            Prompt("Please select model(s) from grid", Nothing)
            Exit Sub

        Else
            ' A row with no id, such as the trailing blank row, shows nothing.
            If dgvCategory.SelectedRows(0).Cells(4).Value = Nothing Then
                Exit Sub
            End If
        End If

        ' The lookup searches the cached ds, so the photo matches the last fillWaiter load.
        r = ds.Tables(0).Select("waiterid=" & dgvCategory.SelectedRows(0).Cells(4).Value)
        picWaiter.Image = Nothing
        If r.Length > 0 Then
            picWaiter.Image = ByteArrayToImage(r(0)("waiterimage"))
        End If
    End Sub
End Class
End Namespace
