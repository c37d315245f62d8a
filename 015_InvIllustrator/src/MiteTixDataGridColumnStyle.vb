Option Strict Off
Option Explicit On

Namespace Global.MiteTix

    ''' <summary>
    ''' Handlers change the event arguments in place, and the column reads them once RaiseEvent
    ''' returns.
    ''' </summary>
    Public Delegate Sub DataGridDisableCellHandler(ByVal sender As Object, ByVal e As DataGridDisableCellEventArgs)

    ''' <summary>
    ''' Asks the handler whether a cell of the column may be edited (EnableValue) and whether its
    ''' value is drawn (ShowContent).
    ''' </summary>
    Public Class DataGridDisableCellEventArgs
        Inherits EventArgs

        Public Row As Integer
        Public Column As Integer
        ''' <summary>
        ''' Both flags start True, so with no handler every cell can be edited and is drawn as
        ''' usual.
        ''' </summary>
        Public EnableValue As Boolean = True
        Public ShowContent As Boolean = True

        Public Sub New(ByVal row As Integer, ByVal column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

    ''' <summary>
    ''' A text column of the lump-sum grids whose cells the handler of DataGridDisableCell can make
    ''' read-only (drawn greyed) and blank.
    ''' </summary>
    Public Class MiteTixDataGridColumnStyle
        Inherits System.Windows.Forms.DataGridTextBoxColumn

        ''' <summary>
        ''' The index passed to handlers comes from the constructor, not from the column's position
        ''' in the grid.
        ''' </summary>
        Private column As Integer

        Public Event DataGridDisableCell As DataGridDisableCellHandler

        Public Sub New(ByVal column As Integer)
            MyBase.New()
            Me.column = column
        End Sub

        ''' <summary>
        ''' A fresh argument object is raised for every edit and every paint of a cell. When several
        ''' handlers run, the last value written wins.
        ''' </summary>
        Private Function AskCell(ByVal rowNum As Integer) As DataGridDisableCellEventArgs
            Dim e As New DataGridDisableCellEventArgs(rowNum, column)
            RaiseEvent DataGridDisableCell(Me, e)
            Return e
        End Function

        Protected Overloads Overrides Sub Edit(ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            ' For a disabled cell the base Edit is never called, so no editing box appears.
            If AskCell(rowNum).EnableValue Then
                MyBase.Edit(source, rowNum, bounds, [readOnly], instantText, cellIsVisible)
            End If
        End Sub

        Protected Overloads Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal bounds As System.Drawing.Rectangle, ByVal source As System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As System.Drawing.Brush, ByVal foreBrush As System.Drawing.Brush, ByVal alignToRight As Boolean)
            Dim e As DataGridDisableCellEventArgs = AskCell(rowNum)
            ' Disabled cells are drawn with the system control colour and grey text in place of
            ' the brushes passed in.
            If Not e.EnableValue Then
                backBrush = System.Drawing.SystemBrushes.Control
                foreBrush = System.Drawing.SystemBrushes.GrayText
            End If
            If e.ShowContent Then
                MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
            Else
                ' With ShowContent False only the background is filled, so the cell's value is not
                ' drawn.
                g.FillRectangle(backBrush, bounds)
            End If
        End Sub
    End Class

End Namespace
