' Stand-in for the TansModule helpers of the maker's TClass library, which cannot be had.
Public Module TansModule

    ''' <summary>Set to True to close the window that showprogressbar shows.</summary>
    Public waitfrm_exit As Boolean

    ''' <summary>The first value that is neither Nothing nor DBNull; Nothing when there is none.</summary>
    Public Function isnull(ByVal ParamArray values() As Object) As Object
        For Each value As Object In values
            If value IsNot Nothing AndAlso Not IsDBNull(value) Then Return value
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Shows a small wait window with the text and a moving bar, on the calling thread, until
    ''' waitfrm_exit is True. flag keeps the window above all others.
    ''' </summary>
    Public Sub showprogressbar(ByVal text As String, ByVal flag As Boolean)
        Using frm As New Form With {.FormBorderStyle = FormBorderStyle.FixedSingle, .ControlBox = False, .Text = "",
                                    .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(300, 70),
                                    .ShowInTaskbar = False, .TopMost = flag}
            frm.Controls.Add(New Label With {.Text = text, .Location = New Point(12, 10), .AutoSize = True})
            frm.Controls.Add(New ProgressBar With {.Style = ProgressBarStyle.Marquee, .Location = New Point(12, 36), .Size = New Size(276, 20)})
            frm.Show()
            Do Until waitfrm_exit
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            frm.Close()
        End Using
    End Sub

End Module
