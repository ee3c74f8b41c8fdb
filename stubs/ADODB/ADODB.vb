Public Enum CursorTypeEnum
    adOpenDynamic = 2
    adOpenStatic = 3
End Enum
Public Enum LockTypeEnum
    adLockOptimistic = 3
End Enum
Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum
Public Enum AffectEnum
    adAffectCurrent = 1
End Enum
Public Class Stream
End Class
Public Class Connection
    Public State As Integer
    Public CursorLocation As Integer
    Public Sub Open(ByVal s As String)
    End Sub
    Public Sub Close()
    End Sub
    Public Function Execute(ByVal s As String) As Object
        Return Nothing
    End Function
End Class
Public Class ConnectionClass
    Inherits Connection
End Class
Public Class Field
    Public Value As Object
    Public DefinedSize As Integer
End Class
Public Class Fields
    Public Count As Integer
    Default Public ReadOnly Property Item(ByVal i As Object) As Field
        Get
            Return Nothing
        End Get
    End Property
End Class
Public Class Recordset
    Public ActiveConnection As Object
    Public State As Integer
    Public EOF As Boolean
    Public BOF As Boolean
    Public RecordCount As Integer
    Public Fields As Fields
    Default Public ReadOnly Property Item(ByVal i As Object) As Field
        Get
            Return Nothing
        End Get
    End Property
    Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing, Optional ByVal CursorType As CursorTypeEnum = -1, Optional ByVal LockType As LockTypeEnum = -1, Optional ByVal Options As Integer = -1)
    End Sub
    Public Sub Close()
    End Sub
    Public Sub MoveNext()
    End Sub
    Public Sub MoveFirst()
    End Sub
    Public Sub MoveLast()
    End Sub
    Public Sub AddNew()
    End Sub
    Public Sub Update()
    End Sub
    Public Sub Delete(Optional ByVal a As AffectEnum = AffectEnum.adAffectCurrent)
    End Sub
End Class
