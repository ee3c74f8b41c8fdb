Namespace Hotel
''' <summary>
''' The MDI workspace that frmCategoryDetail, frmWaiterDetail and frmWaiterNew set as their MdiParent.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub New()
        IsMdiContainer = True
    End Sub
End Class
End Namespace
