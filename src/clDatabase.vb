' Runs queries against an OLE DB (Jet provider) database through four calls. Each call opens a
' fresh connection, runs the work, and closes the connection again. The result comes back as a
' single value, an affected-row count or a filled DataSet. The connection, command and adapter are
' instance fields that every call overwrites. On any exception, the message goes to Prompt, an
' open connection is closed, and the caller gets Nothing.
Imports System.Data.OleDb

Namespace Hotel
Public Class clDatabase
    Dim ConnString As String = "Provider=Microsoft.jet.oledb.4.0;data source=" & DatabasePath
    Dim con As OleDbConnection
    Dim com As OleDbCommand
    Dim da As OleDbDataAdapter

#Region "Single Field Return"
    ''' <summary>
    ''' Returns the first column of the first row, and maps a database null to Nothing, so callers
    ''' check only one empty value.
    ''' </summary>
    Function ReturnSingleValue(ByVal MyQuery As String)
        Try
            con = New OleDbConnection(ConnString)
            com = New OleDbCommand(MyQuery, con)
            Dim Result As Object
            con.Open()
            Result = com.ExecuteScalar()
            con.Close()
            If IsDBNull(Result) Then
                Return Nothing
            Else
                Return Result
            End If
        Catch ex As Exception
            Prompt(ex.Message.ToString, Nothing)
            ' The state check is needed because Open itself may be what failed; otherwise a
            ' failure after Open would leave the file connection open.
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
        Return Nothing
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Returns the affected-row count reported by ExecuteNonQuery.
    ''' </summary>
    Function InsertDeleteUpdate(ByVal MyQuery As String) As Long
        Try
            con = New OleDbConnection(ConnString)
            com = New OleDbCommand(MyQuery, con)
            Dim Result As Long
            con.Open()
            Result = com.ExecuteNonQuery()
            con.Close()
            Return Result
        Catch ex As Exception
            Prompt(ex.Message.ToString, Nothing)
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
        ' Nothing converts to 0 for a Long, so a failed statement reads as zero rows affected.
        Return Nothing
    End Function
#End Region

#Region "Multiple Value Return"
    ''' <summary>
    ''' On failure the function reaches its end without a Return, so it yields Nothing rather than
    ''' an empty DataSet.
    ''' </summary>
    Function ReturnMultipleValue(ByVal MyQuery As String) As DataSet
        Try
            con = New OleDbConnection(ConnString)
            da = New OleDbDataAdapter(MyQuery, con)
            Dim ds As New DataSet

            con.Open()
            da.Fill(ds)
            con.Close()

            Return ds
        Catch ex As Exception
            Prompt(ex.Message.ToString, Nothing)
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try

    End Function
#End Region


    ''' <summary>
    ''' The caller builds the command, including any parameters; this sub only attaches a new
    ''' connection and runs it, and the row count is dropped.
    ''' </summary>
    Sub ExecuteCommandQuery(ByVal comm As OleDbCommand)
        Try
            con = New OleDbConnection(ConnString)
            comm.Connection = con
            con.Open()
            comm.ExecuteNonQuery()
            con.Close()
        Catch ex As Exception
            Prompt(ex.Message.ToString, Nothing)
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
    End Sub
End Class
End Namespace
