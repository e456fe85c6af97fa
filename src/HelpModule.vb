''' <summary>
''' The ERP's pick list. HelpShow lists the rows for a key in a dialog whose box narrows the list
''' as the user types, and returns the chosen row's returnField as text, or "" when cancelled.
''' </summary>
Public Module HelpModule
    ''' <summary>
    ''' Keys: vochno (the vouchers of the type passed as value), squoteno (the quotations of the
    ''' branch passed as value that are not cancelled), acctcode, locacode, itemcode, unitcode and
    ''' brancode.
    ''' </summary>
    Public Function HelpShow(ByVal key As String, ByVal formName As String, ByVal value As String, ByVal returnField As String, ByVal extra As String) As String
        Dim rows As DataTable
        ' Each known key fills rows with a code column followed by a description column, which is
        ' all the dialog needs; an unknown key returns "" before any query runs or any dialog
        ' opens.
        Select Case LCase(key)
            Case "vochno"
                rows = QueryTable("select vochno, prtyname from glmast" & sYearTag & " where vochtype=@p0 order by vochno", value)
            Case "squoteno"
                ' The voucher type is fixed here, and the value is passed through Val, so a blank
                ' or non-numeric branch becomes 0.
                rows = QueryTable("select vochno, prtyname from glmast" & sYearTag & " where vochtype=@p0 and brancode=@p1 and (iscancel is null or iscancel<=0) order by vochno", "SQT", Val(value))
            Case "acctcode"
                ' distinct collapses repeated code and description pairs, since accounts are not
                ' filtered by branch here.
                rows = QueryTable("select distinct acctcode, acctdesc from glaccts" & sYearTag & " order by acctcode")
            Case "locacode"
                rows = QueryTable("select locacode, locadesc from icloca" & sYearTag & " where (iscancel is null or iscancel<=0) order by locacode")
            Case "itemcode"
                rows = QueryTable("select itemcode, itemdesc from icitems" & sYearTag & " where (iscancel is null or iscancel<=0) order by itemcode")
            Case "unitcode"
                rows = QueryTable("select unitcode, unitdesc from icunits order by unitcode")
            Case "brancode"
                rows = QueryTable("select brancode, brandesc from adbranch order by brancode")
            Case Else
                Return ""
        End Select
        Using dialog As New HelpDialog(rows)
            dialog.Text = "Select " & key
            ' Cancel, Esc or closing the window all yield "", and so does OK when no row is
            ' current, as with an empty or fully filtered list.
            If dialog.ShowDialog() <> DialogResult.OK OrElse dialog.Chosen Is Nothing Then Return ""
            ' Convert.ToString turns a DBNull field into "", so a chosen row with an empty column
            ' still returns text.
            Return Convert.ToString(dialog.Chosen(returnField))
        End Using
    End Function
End Module

''' <summary>The dialog that HelpShow opens: a filter box over a grid of code and description.</summary>
Friend Class HelpDialog
    Inherits Form

    Friend WithEvents FilterBox As New TextBox With {.Dock = DockStyle.Top}
    Friend WithEvents RowsGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Friend WithEvents OkButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
    Friend WithEvents CancelDialogButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}
    ''' <summary>
    ''' The view filters what the grid shows without removing rows from the table that HelpShow
    ''' passed in.
    ''' </summary>
    Private ReadOnly mView As DataView
    Friend Chosen As DataRowView

    Public Sub New(ByVal rows As DataTable)
        mView = New DataView(rows)
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
        buttons.Controls.Add(OkButton)
        buttons.Controls.Add(CancelDialogButton)
        ' The Fill grid is added first, so it is docked last and takes only the space the filter
        ' box and button panel leave.
        Controls.Add(RowsGrid)
        Controls.Add(FilterBox)
        Controls.Add(buttons)
        AcceptButton = OkButton
        CancelButton = CancelDialogButton
        ' KeyPreview sends Enter to HelpDialog_KeyDown even while the grid or filter box has
        ' focus, so Enter picks the current row instead of moving the grid down.
        KeyPreview = True
        StartPosition = FormStartPosition.CenterParent
        Size = New Size(520, 400)
        RowsGrid.DataSource = mView
    End Sub

    Private Sub FilterBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FilterBox.TextChanged
        ' Quotes are doubled for the filter literal, and brackets make LIKE read [ ] * % as plain
        ' characters, so typing 50% becomes 50[%].
        Dim typed As String = Replace(FilterBox.Text, "'", "''")
        For Each c As String In New String() {"[", "]", "*", "%"}
            typed = Replace(typed, c, "[" & c & "]")
        Next
        Dim parts As New List(Of String)
        For Each column As DataColumn In mView.Table.Columns
            parts.Add("Convert([" & column.ColumnName & "], 'System.String') LIKE '%" & typed & "%'")
        Next
        ' A row stays if any column, turned to text, contains what was typed. An empty box clears
        ' the filter and shows every row.
        mView.RowFilter = If(typed = "", "", String.Join(" OR ", parts))
    End Sub

    Private Sub HelpDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Accept()
        End If
    End Sub

    Private Sub RowsGrid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles RowsGrid.CellDoubleClick
        ' RowIndex is -1 on the header row, so double-clicking a header picks nothing.
        If e.RowIndex >= 0 Then Accept()
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        Accept()
    End Sub

    Private Sub Accept()
        ' Chosen is set only when a row is current. Setting DialogResult closes the modal dialog
        ' either way, and HelpShow turns a missing choice into "".
        If RowsGrid.CurrentRow IsNot Nothing Then Chosen = RowsGrid.CurrentRow.DataBoundItem
        DialogResult = DialogResult.OK
    End Sub
End Class
