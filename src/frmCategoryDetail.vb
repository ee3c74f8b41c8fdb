' Lists item categories with their VAT, sorted by name, in a grid inside the main MDI window,
' filling it when the form loads.
Imports System.Windows.Forms

Namespace Hotel
Public Class frmCategoryDetail

    Private Sub frmCategoryDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        Call fillCategory()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Sub fillCategory()
        ' Clearing first lets fillCategory run again without duplicating rows.
        dgvCategory.Rows.Clear()
        Dim ds As DataSet
        With New clDatabase
            ds = New DataSet
            ds = .ReturnMultipleValue("select * from itemcategory order by categoryname")
            If ds.Tables(0).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    dgvCategory.Rows.Add()
                    ' The grid keeps a trailing new-row placeholder, so the row just added is at
                    ' Count - 2, and Count - 1 is its 1-based serial: on the first pass Count is
                    ' 2, so row 0 gets 1.
                    dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(0).Value = dgvCategory.Rows.Count - 1
                    dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(1).Value = ds.Tables(0).Rows(i)("categoryName")
                    dgvCategory.Rows(dgvCategory.Rows.Count - 2).Cells(2).Value = ds.Tables(0).Rows(i)("vat")
                Next
            End If
        End With

    End Sub
End Class
End Namespace
