' Moves between voucher records in glmast by voucher number and fills party details from glaccts
' when an account code is entered. It also keeps the tab control and line grid sized to their
' panels, adds and removes grid lines, and builds the grid's columns. Navigation handlers put the
' chosen number into vochno, clear AddMode and call InitReco to load it. Editing handlers act only
' while AddMode is 1 or more. SetupGridView1 must run before BAdd1, because BAdd1 writes to cells
' by the column names "locacode" and "locadesc", which SetupGridView1 creates.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports DBNetLib
Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch SQL text that each lookup handler overwrites before its own getdata call, so no
    ''' query text carries over between handlers.
    ''' </summary>
    Dim mQuery$
    ''' <summary>
    ''' Default store code and name that BAdd1 copies into every new grid line; a new line gets
    ''' whatever these fields hold at the moment it is added.
    ''' </summary>
    Private mlocacode_defa As Double, mlocadesc_defa$

    ''' <summary>
    ''' Container whose size drives the tab control's size in OESLSUpdt_Resize.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Container whose size drives DataGridView1's size in OESLSUpdt_Resize.
    ''' </summary>
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Clears both CurRec and AddMode before InitReco, so InitReco sees no current record and no
    ''' add mode while it reloads.
    ''' </summary>
    Private Sub cmdrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        CurRec = Nothing
        AddMode = Nothing
        InitReco()
    End Sub
    ''' <summary>
    ''' Switches to TabPage1, then lets the user pick a voucher through HelpShow, filtered by the
    ''' current voucher type. A blank or all-space result leaves the displayed voucher unchanged.
    ''' </summary>
    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        Dim mvochno$
        TabControl1.SelectedTab = TabPage1
        mvochno = HelpShow("vochno", Me.Name, vochtype.Text, "vochno", "")
        If Len(Trim(mvochno)) <> 0 Then
            vochno.Text = mvochno
            AddMode = Nothing
            InitReco()
        End If
    End Sub
    ''' <summary>
    ''' Finds the voucher just before the current one: the largest vochno below the current number,
    ''' within the same voucher type and branch.
    ''' </summary>
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Dim rs As Data.DataTable
        Dim mvochno$
        TabControl1.SelectedTab = TabPage1
        mvochno = ""
        ' Apostrophes in the text boxes are doubled so they stay inside the SQL string literal.
        ' The table name is glmast with sYearTag appended.
        mQuery = "select max(vochno) as vochno From glmast" & sYearTag & " Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
        ' brancode goes through Val and is written unquoted as a number, so non-numeric branch
        ' text becomes 0.
        mQuery = mQuery & "vochno<'" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
        rs = getdata(dsnCompType, dsnCompStr, mQuery)
        ' With no rows, the jump skips the read and mvochno stays "", so nothing is loaded.
        If (rs.Rows.Count <= 0) Then GoTo rtn
        ' At the first voucher, max() over no matching rows still returns one row holding NULL.
        ' That NULL becomes "", so the form stays on the current voucher. IIf evaluates both
        ' branches, which is fine here because row 0 exists after the count check.
        mvochno = IIf(IsDBNull(rs.Rows(0)("vochno")), "", rs.Rows(0)("vochno"))

' Only a non-blank result reloads the form, and AddMode is cleared first so the reload happens
' outside add mode.
rtn:    If Len(Trim(mvochno)) <> 0 Then
            vochno.Text = mvochno
            AddMode = Nothing
            InitReco()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of cmdPrev_Click: takes the smallest vochno above the current one in the same voucher
    ''' type and branch, giving the next voucher.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim rs As Data.DataTable
        Dim mvochno$
        TabControl1.SelectedTab = TabPage1
        mvochno = ""
        mQuery = "select min(vochno) as vochno From glmast" & sYearTag & " Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and "
        mQuery = mQuery & "vochno>'" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
        rs = getdata(dsnCompType, dsnCompStr, mQuery)
        ' Guards against an empty result table. Execution then falls to rtn with mvochno still "",
        ' so nothing is loaded.
        If (rs.Rows.Count <= 0) Then GoTo rtn
        ' At the last voucher, min() returns a NULL row, which becomes "", and the form stays
        ' where it is.
        mvochno = IIf(IsDBNull(rs.Rows(0)("vochno")), "", rs.Rows(0)("vochno"))
rtn:
        If Len(Trim(mvochno)) <> 0 Then
            vochno.Text = mvochno
            AddMode = Nothing
            InitReco()
        End If

    End Sub
    ''' <summary>
    ''' Totals are recomputed only while AddMode is 1 or more. Text written into cartamnt while
    ''' AddMode is below 1, as during the navigation reloads above, does not trigger RefrTotal.
    ''' </summary>
    Private Sub cartamnt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cartamnt.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub
    ''' <summary>
    ''' Opens the account-code helper seeded with the current code and writes its return value into
    ''' corrcode. Focus is then put back on corrcode, so leaving the box afterwards runs the
    ''' corrcode_LostFocus check.
    ''' </summary>
    Private Sub h_corrcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles h_corrcode.Click
        If AddMode < 1 Then Exit Sub
        corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", "")
        corrcode.Focus()
    End Sub
    ''' <summary>
    ''' Pressing F2 in corrcode opens the same account-code helper as h_corrcode_Click. All other
    ''' keys return at once.
    ''' </summary>
    Private Sub corrcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles corrcode.KeyDown
        If AddMode < 1 Then Exit Sub
        If e.KeyCode <> Keys.F2 Then Exit Sub
        corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", "")
        corrcode.Focus()

    End Sub
    ''' <summary>
    ''' Validates the account code against glaccts for the current branch and fills the party name,
    ''' address and phone number from the matching row. A NULL column becomes "".
    ''' </summary>
    Private Sub corrcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles corrcode.LostFocus
        Dim rs As Data.DataTable
        If AddMode >= 1 Then
            ' Only prtyname is cleared before the lookup. address and telno keep their earlier
            ' text until a matching row overwrites them.
            prtyname.Text = ""
            ' A non-zero length converts to True, so a blank or all-space code skips the lookup
            ' and leaves prtyname empty.
            If Len(Trim(corrcode.Text)) Then
                mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
                rs = getdata(dsnCompType, dsnCompStr, mQuery)
                ' Any row counts as a match, and the first row supplies the values.
                If rs.Rows.Count >= 1 Then
                    prtyname.Text = IIf(IsDBNull(rs.Rows(0)("acctdesc")), "", rs.Rows(0)("acctdesc"))
                    address.Text = IIf(IsDBNull(rs.Rows(0)("address")), "", rs.Rows(0)("address"))
                    telno.Text = IIf(IsDBNull(rs.Rows(0)("telno")), "", rs.Rows(0)("telno"))
                Else
                    If Len(Trim(corrcode.Text)) <> 0 And AddMode >= 1 Then
                        ' An unknown code shows a message and puts focus back in corrcode, so the
                        ' user must correct it or clear it to move on.
                        MsgBox("Invalid Code, Please re-enter correct one!")
                        corrcode.Focus()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sizes the tab control to Panel2 with a 5-pixel margin and the grid to Panel4 with a 10-pixel
    ''' margin. For example, a Panel2 of 800 by 600 gives a tab control of 795 by 595.
    ''' </summary>
    Private Sub OESLSUpdt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Errors are ignored for the whole resize, such as a resize that fires before the controls
        ' exist. The error trap is switched off again at the end.
        On Error Resume Next
        TabControl1.Width = Panel2.Width - 5
        TabControl1.Height = Panel2.Height - 5
        TabControl1.Left = 0
        TabControl1.Top = 0
        DataGridView1.Width = Panel4.Width - 10
        DataGridView1.Height = Panel4.Height - 10
        DataGridView1.Top = 0
        DataGridView1.Left = 0
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Appends a grid line whose tranno is the row count before the add plus one. For example, with
    ''' 3 rows the new row gets tranno 4 and sits at index 3, which is Count - 1 after the add.
    ''' </summary>
    Private Sub BAdd1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAdd1.Click
        On Error Resume Next
        With DataGridView1
            .Rows.Add(New Object() {Val(DataGridView1.Rows.Count.ToString) + 1})
            ' User row adding is turned off in SetupGridView1, so the last row is the one just
            ' added and receives the default store code and name.
            .Rows(DataGridView1.Rows.Count - 1).Cells.Item("locacode").Value = mlocacode_defa
            .Rows(DataGridView1.Rows.Count - 1).Cells.Item("locadesc").Value = mlocadesc_defa
        End With
        ' Any failure while setting the cells is skipped silently, and focus still returns to the
        ' grid.
        On Error GoTo 0
        DataGridView1.Focus()
    End Sub
    ''' <summary>
    ''' Removes the current line. With no current row, the error from reading CurrentRow is skipped
    ''' under Resume Next.
    ''' </summary>
    Private Sub BDel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BDel1.Click
        On Error Resume Next
        ' There is no placeholder new row because user row adding is off, but a new row is still
        ' never removed.
        If DataGridView1.CurrentRow.IsNewRow = False Then
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        End If
        On Error GoTo 0
        ' Totals are recomputed after every press, whether or not a row was removed. The remaining
        ' rows keep their tranno values: deleting row 2 of rows 1 to 3 leaves 1 and 3, and BAdd1
        ' then numbers the next row 3 from the count of 2.
        RefrTotal()
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1's columns. Each Name is the key that other code uses for cell
    ''' lookups, and DataPropertyName matches it for binding.
    ''' </summary>
    Private Sub SetupGridView1()
        With Me
            Dim TrannoTextBoxColumn As New DataGridViewTextBoxColumn
            Dim LocaCodeTextBoxColumn As New DataGridViewTextBoxColumn
            Dim DiscRTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim DiscATextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim NetAmntTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim InvDiscPTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim InvDiscATextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim LocaCodeButtonColumn As New DataGridViewButtonColumn
            Dim LocaDescTextBoxColumn As New DataGridViewTextBoxColumn
            Dim ItemCodeButtonColumn As New DataGridViewButtonColumn
            Dim ItemCodeTextBoxColumn As New DataGridViewTextBoxColumn
            Dim ItemDescTextBoxColumn As New DataGridViewTextBoxColumn
            Dim QtyTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim QtycTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim QtypTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim GUnitColumn As New DataGridViewTextBoxColumn
            Dim GRateTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim GAmntTextBoxColumn As New DataGridViewNumericTextBoxColumn
            Dim GBatchIdColumn As New DataGridViewTextBoxColumn

            ' Line number column. It is read-only because BAdd1 supplies its value.
            With TrannoTextBoxColumn
                .HeaderText = "#."
                .Name = "tranno"
                .DataPropertyName = "tranno"
                .Width = 35
                .ValueType = GetType(Double)
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

            With LocaCodeTextBoxColumn
                .HeaderText = "Store Id"
                .Name = "locacode"
                .DataPropertyName = "locacode"
                .ValueType = GetType(String)
                .Width = 40
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With

            ' Button column next to the store code. Its DataPropertyName, "_locacode", differs
            ' from its Name, "h_locacode".
            With LocaCodeButtonColumn
                .HeaderText = ">"
                .Name = "h_locacode"
                .DataPropertyName = "_locacode"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Visible = True
            End With

            ' Store name is read-only in the grid and is filled with a value, as BAdd1 does,
            ' rather than typed.
            With LocaDescTextBoxColumn
                .HeaderText = "StoreName"
                .ValueType = GetType(String)
                .Name = "locadesc"
                .DataPropertyName = "locadesc"
                .Width = 75
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            With ItemCodeButtonColumn
                .HeaderText = ">"
                .Name = "h_itemcode"
                .DataPropertyName = "h_itemcode"
                .Text = ">"
                .Width = 20
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            With ItemCodeTextBoxColumn
                .HeaderText = "ItemCode"
                .Name = "itemcode"
                .DataPropertyName = "itemcode"
                .ValueType = GetType(String)
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            With ItemDescTextBoxColumn
                .HeaderText = "Description"
                .ValueType = GetType(String)
                .Name = "itemdesc"
                .DataPropertyName = "itemdesc"
                .Width = 250
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            With GUnitColumn
                .HeaderText = "Unit"
                .ValueType = GetType(String)
                .Name = "pkngunit"
                .DataPropertyName = "pkngunit"
                .Width = 35
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            ' Quantity is shown with four decimals, so an entered 1234.5 displays as 1,234.5000.
            ' MaxInputLength limits entry to 15 characters.
            With QtyTextBoxColumn
                .HeaderText = "Qty"
                .Name = "qty"
                .DataPropertyName = "qty"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.0000"
            End With

            ' Box and piece counts allow decimals but display with no decimals. A stored 2.6 shows
            ' as 3 while keeping its full value.
            With QtycTextBoxColumn
                .HeaderText = "Box"
                .Name = "qtyc"
                .DataPropertyName = "qtyc"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0"
                .Visible = True
            End With

            With QtypTextBoxColumn
                .HeaderText = "Pcs"
                .Name = "qtyp"
                .DataPropertyName = "qtyp"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0"
                .Visible = True
            End With

            With GRateTextBoxColumn
                .HeaderText = "@Rate"
                .Name = "rate"
                .DataPropertyName = "rate"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.0000"
            End With

            ' Money columns, Amount, Discount and NetAmount, display two decimals. Rate and
            ' percentage columns display four.
            With GAmntTextBoxColumn
                .HeaderText = "Amount"
                .Name = "amount"
                .DataPropertyName = "amount"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.00"
            End With

            With DiscRTextBoxColumn
                .HeaderText = "Disc%"
                .Name = "discpct"
                .DataPropertyName = "discpct"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.0000"
            End With

            With DiscATextBoxColumn
                .HeaderText = "Discount"
                .Name = "discamnt"
                .DataPropertyName = "discamnt"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.00"
            End With

            With NetAmntTextBoxColumn
                .HeaderText = "NetAmount"
                .Name = "netamnt"
                .DataPropertyName = "netamnt"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.00"
            End With

            ' The invoice discount columns are hidden but stay in the grid, so their values can be
            ' held per line without being shown.
            With InvDiscPTextBoxColumn
                .HeaderText = "InvDisc%"
                .Name = "invdiscp"
                .DataPropertyName = "invdiscp"
                .AllowDecimal = True
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.0000"
                .Visible = False
            End With

            With InvDiscATextBoxColumn
                .HeaderText = "InvDiscAmount"
                .AllowDecimal = True
                .Name = "invdisca"
                .DataPropertyName = "invdisca"
                .Width = 75
                .ReadOnly = False
                .Frozen = False
                .Resizable = True
                .ValueType = GetType(System.Decimal)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .MaxInputLength = 15
                .DefaultCellStyle.Format = "#,##0.00"
                .Visible = False
            End With

            ' Batch id is hidden and read-only, with a light grey background for when it is made
            ' visible.
            With GBatchIdColumn
                .HeaderText = "BatchId"
                .ValueType = GetType(String)
                .Name = "batchid"
                .DataPropertyName = "batchid"
                .Width = 250
                .ReadOnly = True
                .Frozen = False
                .Resizable = True
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
                .Visible = False
            End With

            With DataGridView1
                ' With adding and deleting by the user turned off, lines enter the grid only
                ' through BAdd1 and leave it only through BDel1.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = True

                ' Clearing first means a repeat call replaces the columns instead of adding
                ' duplicate columns with the same names.
                .Columns.Clear()
                ' The order of these Add calls sets the display order. Each code column is
                ' followed by its ">" button, and the store code's button sits between the code
                ' and the store name.
                .Columns.Add(TrannoTextBoxColumn)
                .Columns.Add(LocaCodeTextBoxColumn)
                .Columns.Add(LocaCodeButtonColumn)
                .Columns.Add(LocaDescTextBoxColumn)
                .Columns.Add(ItemCodeTextBoxColumn)
                .Columns.Add(ItemCodeButtonColumn)
                .Columns.Add(ItemDescTextBoxColumn)
                .Columns.Add(GUnitColumn)

                .Columns.Add(QtyTextBoxColumn)
                .Columns.Add(QtycTextBoxColumn)
                .Columns.Add(QtypTextBoxColumn)
                .Columns.Add(GRateTextBoxColumn)
                .Columns.Add(GAmntTextBoxColumn)
                .Columns.Add(DiscRTextBoxColumn)
                .Columns.Add(DiscATextBoxColumn)
                .Columns.Add(NetAmntTextBoxColumn)
                .Columns.Add(InvDiscPTextBoxColumn)
                .Columns.Add(InvDiscATextBoxColumn)

                .Columns.Add(GBatchIdColumn)

                .Refresh()
            End With
        End With
    End Sub
End Class
