' Stand-in for the SZGLModule of the maker's TClass library, which cannot be had: the
' connection, the signed-in user, the log and the licence check.
Imports System.Data.SqlClient

Public Module SZGLModule

    ''' <summary>The connection string of the program's database.</summary>
    Public cnnstr As String = ""

    ''' <summary>Table "users" holds the signed-in user's row, with the rights a1 a2 a4 a5 b21 b31.</summary>
    Public DBset As New DataSet

    Public Function getcnnstr() As String
        Return cnnstr
    End Function

    ''' <summary>The server that cnnstr names.</summary>
    Public Function getSQLServername() As String
        Return New SqlConnectionStringBuilder(cnnstr).DataSource
    End Function

    ''' <summary>
    ''' The licence check's stand-in. No licence can be had here, so it always answers 0
    ''' (not registered) and the program's sheet cap stays in force.
    ''' </summary>
    Public Function isexpired() As Integer
        Return 0
    End Function

    ''' <summary>Writes what the signed-in user did in which window to the log table.</summary>
    Public Sub addlog(ByVal formtext As String, ByVal action As String, ByVal detail As String)
        Using cnn As New SqlConnection(cnnstr), cmd As New SqlCommand("insert into DP_Log (LogTime, UserName, FormName, Operation, Detail) values (getdate(), @UserName, @FormName, @Operation, @Detail)", cnn)
            cmd.Parameters.AddWithValue("@UserName", DBset.Tables("users").Rows(0)("UserName"))
            cmd.Parameters.AddWithValue("@FormName", formtext)
            cmd.Parameters.AddWithValue("@Operation", action)
            cmd.Parameters.AddWithValue("@Detail", detail)
            cnn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
