' Stand-in for the controls of the maker's TClass library, which cannot be had: the title
' rule lineX, the text box text and the grid grid, with only the members the forms use.

''' <summary>The thin rule under a form's title.</summary>
Public Class lineX
    Inherits Control

    Public Sub New()
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim y As Integer = Height \ 2
        e.Graphics.DrawLine(SystemPens.ControlDark, 0, y, Width, y)
        e.Graphics.DrawLine(SystemPens.ControlLightLight, 0, y + 1, Width, y + 1)
    End Sub
End Class

''' <summary>A text box that can move on with Enter and keep a number to p_decimal places.</summary>
Public Class text
    Inherits TextBox

    Private _enabledForeColor As Color

    Public Property DisabledForeColor As Color = Color.Gray
    ''' <summary>Enter moves to the next control.</summary>
    Public Property p_AutoTab As Boolean
    ''' <summary>Places kept after the point when P_ValueType is "N".</summary>
    Public Property p_decimal As Integer
    ''' <summary>The text as it was when the box was entered.</summary>
    Public Property p_oldtext As String = ""
    ''' <summary>Trailing zeros after the point are dropped from a number.</summary>
    Public Property p_RemoveZeros As Boolean
    ''' <summary>"" any text, "N" a number.</summary>
    Public Property P_ValueType As String = ""

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        If Enabled Then
            ForeColor = _enabledForeColor
        Else
            _enabledForeColor = ForeColor
            ForeColor = DisabledForeColor
        End If
        MyBase.OnEnabledChanged(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        p_oldtext = Text
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If p_AutoTab AndAlso e.KeyCode = Keys.Enter AndAlso Not Multiline AndAlso Parent IsNot Nothing Then
            Parent.SelectNextControl(Me, True, True, True, True)
            e.SuppressKeyPress = True
        End If
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        If P_ValueType = "N" AndAlso IsNumeric(Text) Then
            Text = Math.Round(CDec(Text), p_decimal).ToString(If(p_RemoveZeros, "0." & New String("#"c, p_decimal), "F" & p_decimal))
        End If
        MyBase.OnValidating(e)
    End Sub
End Class

''' <summary>A grid that can number its rows and pass Enter on to the next column.</summary>
Public Class grid
    Inherits DataGridView

    ''' <summary>Columns that Enter walks through, from the left; 0 for all.</summary>
    Public Property P_columncount As Integer
    Public Property p_rowcount As Integer
    ''' <summary>Numbers the rows in the row header.</summary>
    Public Property p_displayrownum As Boolean
    ''' <summary>Enter passes over read-only columns.</summary>
    Public Property NextColNotReadonly As Boolean
    ''' <summary>Enter moves to the next column of the row instead of down.</summary>
    Public Property PassEnterToNextCol As Boolean

    Protected Overrides Sub OnRowPostPaint(ByVal e As DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)
        If p_displayrownum Then
            Dim header As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, RowHeadersWidth - 4, e.RowBounds.Height)
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, Font, header, RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Return (keyData = Keys.Enter AndAlso MoveToNextCol()) OrElse MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        Return (e.KeyData = Keys.Enter AndAlso MoveToNextCol()) OrElse MyBase.ProcessDataGridViewKey(e)
    End Function

    Private Function MoveToNextCol() As Boolean
        If Not PassEnterToNextCol OrElse CurrentCell Is Nothing Then Return False
        Dim last As Integer = If(P_columncount > 0, Math.Min(P_columncount, ColumnCount), ColumnCount) - 1
        For i As Integer = CurrentCell.ColumnIndex + 1 To last
            If Columns(i).Visible AndAlso Not (NextColNotReadonly AndAlso Columns(i).ReadOnly) Then
                CurrentCell = CurrentRow.Cells(i)
                Return True
            End If
        Next
        Return False
    End Function
End Class
