''' <summary>
''' A text box column whose cells take only a number when typed into: digits, one leading minus
''' sign and, where AllowDecimal is set, one decimal point.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        CellTemplate = New DataGridViewNumericTextBoxCell()
    End Sub

    Public Overrides Function Clone() As Object
        Dim column As DataGridViewNumericTextBoxColumn = MyBase.Clone()
        column.AllowDecimal = AllowDecimal
        Return column
    End Function

    ''' <summary>Whether the key may be typed at the caret position of the text.</summary>
    Friend Function Accepts(ByVal key As Char, ByVal text As String, ByVal caret As Integer) As Boolean
        If Char.IsControl(key) OrElse Char.IsDigit(key) Then Return True
        If key = "."c Then Return AllowDecimal AndAlso Not text.Contains(".")
        If key = "-"c Then Return caret = 0 AndAlso Not text.Contains("-")
        Return False
    End Function
End Class

Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The grid shares one editing box among its text cells, so the handler is joined once
        ' and asks the current cell's column on each key.
        Dim box As TextBox = TryCast(DataGridView.EditingControl, TextBox)
        If box Is Nothing Then Exit Sub
        RemoveHandler box.KeyPress, AddressOf EditingKeyPress
        AddHandler box.KeyPress, AddressOf EditingKeyPress
    End Sub

    Private Shared Sub EditingKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim box As DataGridViewTextBoxEditingControl = TryCast(sender, DataGridViewTextBoxEditingControl)
        If box Is Nothing OrElse box.EditingControlDataGridView.CurrentCell Is Nothing Then Exit Sub
        Dim column As DataGridViewNumericTextBoxColumn = TryCast(box.EditingControlDataGridView.CurrentCell.OwningColumn, DataGridViewNumericTextBoxColumn)
        If column Is Nothing Then Exit Sub
        e.Handled = Not column.Accepts(e.KeyChar, box.Text.Remove(box.SelectionStart, box.SelectionLength), box.SelectionStart)
    End Sub
End Class
