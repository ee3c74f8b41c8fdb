' Declares class frmHotel, with no members, inside the Hotel namespace.
Namespace Hotel
Public Class frmHotel

End Class
End Namespace
