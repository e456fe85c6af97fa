' Loads the current voucher's transaction lines into DataGridView1 and lets the user fill
' location, item and packing-unit cells through HelpShow lookups. Each statement is built in the
' shared mQuery and run through getdata with dsnCompType and dsnCompStr, against tables whose
' names carry sYearTag. After a location or item pick, the row's codes are copied to the header
' text boxes and ShowStock runs before the row is colored against stockqty. The click, cell-click
' and key handlers do nothing while AddMode is below 1.
Imports System
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled from the selected item's unitwt column in DataGridView1_CellClick, and only when that
    ''' column is not null.
    ''' </summary>
    Friend WithEvents unitwt As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Rebuilds the grid from scratch, so earlier edits in the grid are discarded. Each row is a
    ''' positional string array, so its order must follow the columns present after SetupGridView1.
    ''' </summary>
    Private Sub PopDataGridView1()
        DataGridView1.Rows.Clear()
        SetupGridView1()
        mQuery = "Select b.tranno,b.locacode,d.locadesc,b.itemcode,c.itemdesc,c.pkngunit,"
        mQuery = mQuery & "b.qty,b.qtyc,b.qtyp,b.rate,b.amount,b.discpct,b.discamnt,b.invdiscp,b.invdisca,"
        mQuery = mQuery & "b.staxpct,b.staxamnt,b.netamnt,b.consqty,b.retqty,b.balqty,b.othramnt,b.batchid "
        ' Appending sYearTag to each table name sends the same statement to that year's ictran,
        ' icitems and icloca tables.
        mQuery = mQuery & "From ((ictran" & sYearTag & " b "
        mQuery = mQuery & "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
        mQuery = mQuery & "left join icloca" & sYearTag & " d on d.locacode=b.locacode) "
        ' Val keeps only the leading number, so "12abc" gives 12 and an empty box gives 0.
        mQuery = mQuery & "where b.brancode=" & Val(brancode.Text) & " "
        ' Doubling single quotes keeps a voucher number such as A'1 inside its SQL literal as
        ' A''1.
        mQuery = mQuery & "and b.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and b.vochno='" & Replace(vochno.Text, "'", "''") & "' "
        mQuery = mQuery & "order by b.tranno "
        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        Dim row As String()
        For K = 0 To dt.Rows.Count - 1
            ' Both joins are left joins, so a line whose ictran item code is null would still come
            ' back; those lines are skipped here.
            If Not (IsDBNull(dt.Rows(K).Item("itemcode"))) Then
                ' Nulls become 0 for numeric and code columns and a single space for descriptions.
                ' The two empty strings fill the grid columns that sit after locacode and after
                ' itemcode.
                row = New String() {IIf(IsDBNull(dt.Rows(K).Item("tranno")), 0, dt.Rows(K).Item("tranno")), IIf(IsDBNull(dt.Rows(K).Item("locacode")), 0, dt.Rows(K).Item("locacode")), "", IIf(IsDBNull(dt.Rows(K).Item("locadesc")), " ", dt.Rows(K).Item("locadesc")), IIf(IsDBNull(dt.Rows(K).Item("itemcode")), 0, dt.Rows(K).Item("itemcode")), "", IIf(IsDBNull(dt.Rows(K).Item("itemdesc")), " ", dt.Rows(K).Item("itemdesc")), IIf(IsDBNull(dt.Rows(K).Item("pkngunit")), " ", dt.Rows(K).Item("pkngunit")), IIf(IsDBNull(dt.Rows(K).Item("qty")), 0, dt.Rows(K).Item("qty")), IIf(IsDBNull(dt.Rows(K).Item("qtyc")), 0, dt.Rows(K).Item("qtyc")), IIf(IsDBNull(dt.Rows(K).Item("qtyp")), 0, dt.Rows(K).Item("qtyp")), IIf(IsDBNull(dt.Rows(K).Item("rate")), 0, dt.Rows(K).Item("rate")), IIf(IsDBNull(dt.Rows(K).Item("amount")), 0, dt.Rows(K).Item("amount")), IIf(IsDBNull(dt.Rows(K).Item("discpct")), 0, dt.Rows(K).Item("discpct")), IIf(IsDBNull(dt.Rows(K).Item("discamnt")), 0, dt.Rows(K).Item("discamnt")), IIf(IsDBNull(dt.Rows(K).Item("netamnt")), 0, dt.Rows(K).Item("netamnt")), IIf(IsDBNull(dt.Rows(K).Item("invdiscp")), 0, dt.Rows(K).Item("invdiscp")), IIf(IsDBNull(dt.Rows(K).Item("invdisca")), 0, dt.Rows(K).Item("invdisca")), IIf(IsDBNull(dt.Rows(K).Item("batchid")), "", dt.Rows(K).Item("batchid"))}
                DataGridView1.Rows.Add(row)
            End If
        Next K
    End Sub
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        ' With Resume Next, a click that leaves CurrentRow as Nothing skips each failing line
        ' instead of raising.
        On Error Resume Next

        If AddMode < 1 Then Exit Sub

        locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
        itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
        itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

        ShowStock()
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Handling this event stops the grid from showing its own error dialog for bad cell values,
    ''' and Cancel asks it to drop the failing operation.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' The action depends on the name of the clicked column, compared in upper case. H_LOCACODE and
    ''' H_ITEMCODE look up, validate and refresh stock, while H_PKNGUNIT only writes the lookup
    ''' result.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        Dim dtloca, dtitems, dtRate As DataTable
        If AddMode < 1 Then Exit Sub

        With DataGridView1
            If .Rows.Count < 1 Then Exit Sub
            If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_LOCACODE" Then
                ' The HelpShow result goes into the cell before it is checked, so an invalid code
                ' stays in the grid with only a beep.
                DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", "")
                mQuery = "Select * from icloca" & sYearTag & " "
                ' A location counts as active when iscancel is null or not above 0, and it must
                ' belong to the branch in brancode.
                mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                dtloca = getdata(dsnCompType, dsnCompStr, mQuery)
                ' mErrMessage is reset to a single space and holds the invalid-code text only when
                ' a check below fails.
                mErrMessage = " "
                If dtloca.Rows.Count <= 0 Then
                    ' A blank code with no match is not reported; only a non-blank unknown code
                    ' beeps.
                    If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                        mErrMessage = "Invalid Code, please enter a valid one!"
                        .CurrentCell.Selected = True


                        Beep()
                    End If
                Else
                    If IsDBNull(dtloca.Rows(0).Item("locacode")) Then
                        ' When the matched row has a null code, the grid's last row is exempt.
                        ' With 5 rows, clicking row index 4 never beeps here.
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And Not (e.RowIndex = DataGridView1.Rows.Count - 1) Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True

                            Beep()
                        End If
                    Else
                        DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(dtloca.Rows(0).Item("locadesc")), "", dtloca.Rows(0).Item("locadesc"))
                    End If
                End If

                ' These defaults take the cell values even when the code failed validation.
                mlocacode_defa = DataGridView1.CurrentRow.Cells("locacode").Value
                mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value
                If AddMode < 1 Then Exit Sub

                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

                ShowStock()
                ' Runs after ShowStock, so it compares against whatever stockqty then holds. qty
                ' 10 with stock 8 turns pink; qty 5 with stock 8, or qty 0, stays white.
                If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                    If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                        DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                    Else
                        DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                    End If
                Else
                    DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                End If

            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_ITEMCODE" Then
                DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", "")
                mQuery = "Select * from icitems" & sYearTag & " "
                ' Items are not filtered by branch, unlike locations.
                mQuery = mQuery & "where (iscancel is null or iscancel<=0) "
                mQuery = mQuery & "and itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                dtitems = getdata(dsnCompType, dsnCompStr, mQuery)
                mErrMessage = " "
                If dtitems.Rows.Count <= 0 Then
                    If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                        mErrMessage = "Invalid Code, please enter a valid one!"
                        .CurrentCell.Selected = True

                        Beep()
                    End If
                Else
                    If IsDBNull(dtitems.Rows(0).Item("itemcode")) Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And Not (e.RowIndex = DataGridView1.Rows.Count - 1) Then
                            mErrMessage = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True

                            Beep()
                        End If
                    Else
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(dtitems.Rows(0).Item("itemdesc")), "", dtitems.Rows(0).Item("itemdesc"))
                        DataGridView1.CurrentRow.Cells("pkngunit").Value = IIf(IsDBNull(dtitems.Rows(0).Item("pkngunit")), "", dtitems.Rows(0).Item("pkngunit"))
                        ' The "Then Else" form assigns only when the column is not null. A null
                        ' leaves the text box holding the previously picked item's value.
                        If IsDBNull(dtitems.Rows(0).Item("packsize")) Then Else packsize.Text = Val(dtitems.Rows(0).Item("packsize"))
                        If IsDBNull(dtitems.Rows(0).Item("wtpunit")) Then Else wtpunit.Text = Val(dtitems.Rows(0).Item("wtpunit"))

                        ' Any error while setting pkngunit.Text is ignored.
                        On Error Resume Next
                        If IsDBNull(dtitems.Rows(0).Item("pkngunit")) Then Else pkngunit.Text = Trim(dtitems.Rows(0).Item("pkngunit"))
                        On Error GoTo 0

                        If IsDBNull(dtitems.Rows(0).Item("unitwt")) Then Else unitwt.Text = Val(dtitems.Rows(0).Item("unitwt"))
                        If IsDBNull(dtitems.Rows(0).Item("unitwidth")) Then Else unitwidth.Text = Val(dtitems.Rows(0).Item("unitwidth"))
                        If IsDBNull(dtitems.Rows(0).Item("unitlength")) Then Else unitlength.Text = Val(dtitems.Rows(0).Item("unitlength"))

                        Dim mrate_defa As String = ""
                        Dim mprice_defa As Double = 0
                        ' The item's saleprice is the fallback rate, and it stays in force when no
                        ' icitemrate row matches.
                        If IsDBNull(dtitems.Rows(0).Item("saleprice")) Then Else mprice_defa = Val(dtitems.Rows(0).Item("saleprice"))

                        ' Finds rate rows for this item in the price category of the account in
                        ' corrcode, effective on or before the voucher date, highest batchrate
                        ' first. Row 0 therefore holds the highest batchrate. If the account is
                        ' not found, the subquery is empty and no rate applies.
                        mQuery = "select * from icitemrate a "
                        mQuery = mQuery & "where a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "
                        mQuery = mQuery & "and a.pcatecode in(select top 1 isnull(x.pcatecode,0) as pcatecode from glaccts x "
                        mQuery = mQuery & "where x.acctcode='" & Replace(Trim(corrcode.Text), "'", "''") & "') "
                        ' The date is formatted with sDtQuery so the literal matches what the
                        ' database expects.
                        mQuery = mQuery & "and a.effedate<='" & Format(vochdate.Value, sDtQuery) & "' "
                        mQuery = mQuery & "order by a.batchrate desc "
                        dtRate = getdata(dsnCompType, dsnCompStr, mQuery)
                        If dtRate.Rows.Count <= 0 Then
                        Else
                            If IsDBNull(dtRate.Rows(0).Item("saleprice")) Then Else mprice_defa = Val(dtRate.Rows(0).Item("saleprice"))
                            If IsDBNull(dtRate.Rows(0).Item("batchrate")) Then Else mrate_defa = Val(dtRate.Rows(0).Item("batchrate"))
                        End If

                        ' The amount is qty times rate. With qty 10, rate 25 and discpct 4, the
                        ' amount is 250; if calcDiv(4,100) yields 0.04, discamnt is 10 and netamnt
                        ' is 240.
                        DataGridView1.CurrentRow.Cells("rate").Value = mprice_defa
                        DataGridView1.CurrentRow.Cells("amount").Value = Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)
                        ' The invoice discount is taken on the gross amount, not netamnt, and
                        ' netamnt is not reduced by it here.
                        DataGridView1.CurrentRow.Cells("invdisca").Value = Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100)

                    End If
                End If

                ' Repeats the location branch: copy the row to the header boxes, refresh stock,
                ' then color the row by the same qty and stock rule.
                If AddMode < 1 Then Exit Sub

                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value

                ShowStock()
                If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                    If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                        DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                    Else
                        DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                    End If
                Else
                    DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                End If

            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_PKNGUNIT" Then
                ' The packing-unit pick is written as returned, without validation or
                ' recalculation.
                DataGridView1.CurrentRow.Cells("pkngunit").Value = HelpShow("unitcode", Me.Name, "", "unitdesc", "")

            End If
        End With
    End Sub
    ''' <summary>
    ''' F2 on the code columns themselves opens the same lookups. It only writes the returned value,
    ''' with no validation, pricing or stock coloring.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If AddMode < 1 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F2
                With DataGridView1
                    If .Rows.Count < 1 Then Exit Sub
                    If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                        DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                        DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", "")
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "PKNGUNIT" Then
                        DataGridView1.CurrentRow.Cells("pkngunit").Value = HelpShow("unitcode", Me.Name, "", "unitdesc", "")
                    End If
                    ' Focus goes back to the grid after the lookup so keyboard entry can continue.
                    .Focus()
                End With
        End Select
    End Sub
End Class
