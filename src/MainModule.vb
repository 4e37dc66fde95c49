Imports System.Data.SqlClient

Module MainModule

    ''' <summary>
    ''' Signs in the user named by the first command-line argument, then runs the sheet list.
    ''' </summary>
    Sub Main(ByVal args() As String)
        cnnstr = My.Settings.cnnstring

        Using da As New SqlDataAdapter("select * from users where UserName=@UserName", cnnstr)
            da.SelectCommand.Parameters.AddWithValue("@UserName", If(args.Length > 0, args(0), ""))
            da.Fill(DBset, "users")
        End Using

        If DBset.Tables("users").Rows.Count = 0 Then
            MsgBox("用户不存在，请在命令行中给出用户名", MsgBoxStyle.Exclamation, "提示")
            Exit Sub
        End If

        Application.EnableVisualStyles()
        Application.Run(New ProcessFrm)
    End Sub

End Module
