' Handles the end of a cell edit in DataGridView1, choosing what to do by the edited column's
' name. For locacode and itemcode, a "?" opens a help lookup. The code is then checked against the
' icloca or icitems table for the year tag, and descriptions, packaging fields and, for items, a
' rate are filled in. The rate comes from icitemrate, or from the item's own sale price when no
' rate row applies. Edits to qty, qtyc, qtyp and rate convert between the total qty and the
' qtyc/qtyp split using the row's packaging unit, then recompute amount, discamnt, netamnt and
' invdisca in that order. Rows whose qty exceeds stockqty turn pink, RefrTotal runs at the end,
' and rejected input exits before reaching it.
Imports MySql.Data.MySQLClient.MySqlConnection
Imports MySql.Data.MySQLClient.MySqlDataAdapter
Imports MySql.Data
Imports System.Drawing.Printing

Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

#Region "DataGridView1"
    ''' <summary>
    ''' Runs after any cell edit in DataGridView1. Every branch works on CurrentRow, so it relies on
    ''' the current row being the edited one. Each Exit Sub below leaves before RefrTotal, so a
    ''' rejected value leaves the totals as they were.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        ' Columns are only processed when AddMode is at or above eRecPosn.recNone; otherwise the
        ' handler goes straight to RefrTotal.
        If AddMode >= eRecPosn.recNone Then
            ' A read-only or empty grid skips all column handling but still reaches RefrTotal.
            If DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
                txtMessage.Text = " "
                With DataGridView1
                    If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                        ' Under Mono an edited cell keeps the type of its earlier value (Add-Row puts a
                        ' number here), so the "?" test compares the text.
                        If Convert.ToString(DataGridView1.CurrentRow.Cells("locacode").Value) = "?" Then
                            ' A lone "?" is replaced by whatever HelpShow returns, and that
                            ' returned value is what the lookup below checks.
                            DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Me.Name, "", "locacode", "")
                        End If

                        ' The table name carries sYearTag as a suffix. Only rows that are neither
                        ' cancelled nor inactive count, with null treated like zero for both
                        ' flags, and the row must also belong to the branch in brancode.
                        mQuery = "Select * from icloca" & sYearTag & " "
                        mQuery = mQuery & "where (iscancel is null or iscancel<=0) "
                        mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " "
                        mQuery = mQuery & "and (inactive is null or inactive<=0) "
                        ' Val turns the cell into a number, so text that does not start with
                        ' digits looks up code 0 instead of raising an error.
                        mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "

                        Dim dtloca As DataTable
                        dtloca = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "

                        ' With no matching row, a non-blank code is rejected: the message is
                        ' shown, the cell stays selected and the handler exits. A blank code is
                        ' let through, so the cell can be cleared.
                        If dtloca.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                                Exit Sub
                            End If
                        Else
                            ' A matched row whose locacode is null is only rejected when the edit
                            ' is not on the grid's last row.
                            If IsDBNull(dtloca.Rows(0).Item("locacode")) = True Then
                                If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And e.RowIndex <> .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                    Exit Sub
                                End If
                            Else
                                'populate
                                DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(dtloca.Rows(0).Item("locadesc")) = True, "", dtloca.Rows(0).Item("locadesc"))
                            End If
                        End If

                        ' The code is read by column position 1, not by name, so this depends on
                        ' locacode staying the second grid column. The description is read by name
                        ' after it may have been filled just above.
                        mlocacode_defa = DataGridView1.Item(1, .CurrentCell.RowIndex).Value
                        mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value

                        If AddMode >= eRecPosn.recNone Then
                            ' The row is copied to the header textboxes and ShowStock is called
                            ' before the colour check below, which reads stockqty.Text.
                            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                            ShowStock()
                        End If

                        ' A positive qty turns the row pink when it is more than stockqty or when
                        ' stockqty is zero or less; otherwise, and for any qty of zero or less,
                        ' the row is white. Example: qty 5 against stock 3, or against stock 0, is
                        ' pink; qty 5 against stock 8 is white.
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If

                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If

                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then

                        If Convert.ToString(DataGridView1.CurrentRow.Cells("itemcode").Value) = "?" Then
                            DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Me.Name, "", "itemcode", "")
                        End If

                        ' spercode takes the selected value of sperdesc before the item is looked
                        ' up, whatever the lookup then finds.
                        spercode.Text = sperdesc.SelectedValue

                        mQuery = "Select a.* "
                        mQuery = mQuery & "from icitems" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                        ' As in the location lookup, Val makes the item code numeric here, while
                        ' the rate query below quotes it as text.
                        mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "

                        Dim dtitems As DataTable
                        dtitems = getdata(dsnCompType, dsnCompStr, mQuery)

                        txtMessage.Text = " "

                        ' The description is blanked and qty reset to 0 on every item code edit,
                        ' even one that is then rejected, so a changed item never keeps the old
                        ' quantity.
                        DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                        DataGridView1.CurrentRow.Cells("qty").Value = 0

                        ' The same acceptance rules as for the location code apply: a blank code
                        ' passes, and a non-blank unknown code exits with a message.
                        If dtitems.Rows.Count <= 0 Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                                Exit Sub
                            End If
                        Else
                            If IsDBNull(dtitems.Rows(0).Item("itemcode")) = True Then
                                If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And e.RowIndex <> .Rows.Count - 1 Then
                                    txtMessage.Text = "Invalid Code, please enter a valid one!"
                                    .CurrentCell.Selected = True
                                    Beep()
                                    Exit Sub
                                End If
                            Else
                                'populate
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = IIf(IsDBNull(dtitems.Rows(0).Item("ItemDesc")) = True, "", dtitems.Rows(0).Item("ItemDesc"))
                                DataGridView1.CurrentRow.Cells("pkngunit").Value = IIf(IsDBNull(dtitems.Rows(0).Item("pkngunit")) = True, "", dtitems.Rows(0).Item("pkngunit"))
                                ' Each packaging textbox is written only when its column is not
                                ' null. A null leaves the previous item's value in place, and the
                                ' qty conversions below read these textboxes.
                                If IsDBNull(dtitems.Rows(0).Item("packsize")) = True Then
                                Else
                                    packsize.Text = Val(dtitems.Rows(0).Item("packsize"))
                                End If
                                If IsDBNull(dtitems.Rows(0).Item("wtpunit")) = True Then
                                Else
                                    wtpunit.Text = Val(dtitems.Rows(0).Item("wtpunit"))
                                End If
                                ' Any runtime error while setting pkngunit.Text is skipped, and
                                ' normal error handling resumes right after.
                                On Error Resume Next
                                If IsDBNull(dtitems.Rows(0).Item("pkngunit")) = True Then
                                Else
                                    pkngunit.Text = Trim(dtitems.Rows(0).Item("pkngunit"))
                                End If
                                On Error GoTo 0
                                If IsDBNull(dtitems.Rows(0).Item("unitwt")) = True Then
                                Else
                                    unitwt.Text = Val(dtitems.Rows(0).Item("unitwt"))
                                End If
                                If IsDBNull(dtitems.Rows(0).Item("unitwidth")) = True Then
                                Else
                                    unitwidth.Text = Val(dtitems.Rows(0).Item("unitwidth"))
                                End If
                                If IsDBNull(dtitems.Rows(0).Item("unitlength")) = True Then
                                Else
                                    unitlength.Text = Val(dtitems.Rows(0).Item("unitlength"))
                                End If

                                Dim strbatch As String = ""
                                Dim mrate As Double = 0

                                ' The item's own saleprice is the fallback rate when no row in
                                ' icitemrate applies.
                                If IsDBNull(dtitems.Rows(0).Item("saleprice")) = True Then
                                Else
                                    mrate = Val(dtitems.Rows(0).Item("saleprice"))
                                End If

                                'sale rate
                                mQuery = "select * from icitemrate a "
                                ' Quotes in the item code and in corrcode are doubled so they stay
                                ' inside the string literals.
                                mQuery = mQuery & "where a.itemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value), "'", "''") & "' "
                                ' A rate row must match the price category found in glaccts for
                                ' the account in corrcode, and its effective date must be on or
                                ' before vochdate, formatted with sDtQuery.
                                mQuery = mQuery & "and a.pcatecode in(select top 1 isnull(x.pcatecode,0) as pcatecode from glaccts x "
                                mQuery = mQuery & "where x.acctcode='" & Replace(Trim(corrcode.Text), "'", "''") & "') "
                                mQuery = mQuery & "and a.effedate<='" & Format(vochdate.Value, sDtQuery) & "' "
                                ' Because the rows are sorted by batchrate descending and only the
                                ' first is read below, the row with the highest batchrate wins.
                                mQuery = mQuery & "order by a.batchrate desc "

                                Dim dtRate As DataTable
                                dtRate = getdata(dsnCompType, dsnCompStr, mQuery)

                                ' When a rate row exists, its saleprice replaces the item price
                                ' unless that column is null.
                                If dtRate.Rows.Count > 0 Then
                                    If IsDBNull(dtRate.Rows(0).Item("saleprice")) = True Then
                                    Else
                                        mrate = Val(dtRate.Rows(0).Item("saleprice"))
                                    End If

                                    If IsDBNull(dtRate.Rows(0).Item("batchrate")) = True Then
                                    Else
                                        strbatch = Val(dtRate.Rows(0).Item("batchrate"))
                                    End If
                                End If

                                DataGridView1.CurrentRow.Cells("rate").Value = mrate

                                ' Qty was set to 0 above, so amount, discamnt, netamnt and
                                ' invdisca all come out as 0 here until a quantity is entered.
                                ' Each line reads the cell written by the line before it, so this
                                ' order must be kept.
                                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)

                                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                            End If
                        End If

                        ' The same header refresh and stock colouring as in the location branch
                        ' run for any accepted item code, including a blank one.
                        If AddMode >= eRecPosn.recNone Then
                            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                            ShowStock()
                        End If

                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If

                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If

                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTY" Then
                        ' A negative qty sets mErrMessage and exits, so qtyc, qtyp, the amounts
                        ' and the totals are not recomputed.
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) < 0 Then
                            mErrMessage = "Negative Quantity is not allowed!"
                            .CurrentCell.Selected = True
                            Beep()
                            Exit Sub
                        End If

                        Dim mPkng As String
                        ' The row's pkngunit decides how qty splits into qtyc and qtyp. packsize
                        ' and wtpunit come from the textboxes that the item code branch fills, not
                        ' from the row itself.
                        mPkng = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)

                        Dim lqty As Decimal = 0
                        lqty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)

                        Dim mPackSz As Decimal = 0
                        Dim mWtPkng As Decimal = 0

                        mPackSz = Val(packsize.Text)
                        mWtPkng = Val(wtpunit.Text)

                        Dim nQtyp As Decimal = 0
                        Dim nQtyc As Decimal = 0
                        Dim nLCBQty As Decimal = 0
                        Dim nmsqt As Decimal = 0

                        nmsqt = calcDiv(mWtPkng, mPackSz)

                        Select Case UCase(mPkng)
                            ' SQM divides qty by wtpunit, keeps the whole units in qtyc and turns
                            ' the fraction into qtyp using packsize. Example, taking calcDiv as
                            ' the plain quotient: qty 25, wtpunit 10 and packsize 4 give 2.5, so
                            ' qtyc is 2 and qtyp is 0.5 × 4 = 2.
                            Case "SQM"
                                nLCBQty = lqty
                                nQtyc = Math.Round(calcDiv(nLCBQty, mWtPkng), 3)
                                nQtyp = nQtyc - Int(nQtyc)
                                nQtyp = Math.Round(nQtyp * mPackSz, 3)
                                nQtyc = Int(nQtyc)
                            ' PCS and SET put the whole qty into qtyp and leave qtyc at 0. A
                            ' pkngunit that matches none of the four cases leaves both values at
                            ' 0.
                            Case "PCS"
                                nLCBQty = 0
                                nQtyc = 0
                                nQtyp = lqty
                            Case "SET"
                                nLCBQty = 0
                                nQtyc = 0
                                nQtyp = lqty
                            ' BOX divides qty by packsize, keeps the whole cartons, and turns the
                            ' leftover part of a carton into pieces. Example: qty 35 with
                            ' packsize 10 gives 3 cartons and 5 pieces.
                            Case "BOX"
                                nLCBQty = 0
                                nQtyc = Math.Round(calcDiv(lqty, mPackSz), 3)
                                nQtyp = nQtyc - Int(nQtyc)
                                nQtyp = Math.Round(nQtyp * mPackSz, 3)
                                nQtyc = Int(nQtyc)

                        End Select

                        Dim intQtyc As Integer
                        Dim intQtyp As Integer
                        ' Assigning a Decimal to an Integer rounds to the nearest whole number,
                        ' with halves going to the even number, so a fractional qtyp of 2.5 is
                        ' stored as 2 and 3.5 as 4.
                        intQtyc = nQtyc
                        intQtyp = nQtyp

                        DataGridView1.CurrentRow.Cells("qtyc").Value = intQtyc
                        DataGridView1.CurrentRow.Cells("qtyp").Value = intQtyp

                        ' The money columns are recomputed from the new qty. amount and netamnt
                        ' are rounded to two decimals, discamnt and invdisca to whole units, and
                        ' invdisca is based on amount rather than netamnt. Example: qty 3, rate
                        ' 12.5 and discpct 10 give amount 37.5, discamnt 4 (from 3.75) and netamnt
                        ' 33.5.
                        DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)

                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)
                        ' This is the same stock colouring as in the code branches, but ShowStock
                        ' is not called again, so it compares against whatever stockqty holds now.
                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If

                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If

                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTYC" Then

                        Dim mPkng As String
                        mPkng = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)

                        Dim lqty As Decimal = 0
                        ' lqty starts as the current qty, so for a pkngunit outside the four cases
                        ' the qty is written back unchanged.
                        lqty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)

                        Dim nQtyc As Decimal = 0
                        Dim nQtyp As Decimal = 0

                        ' Both qtyc and qtyp are read, so editing either one rebuilds qty from the
                        ' pair.
                        nQtyc = Val(DataGridView1.CurrentRow.Cells("QTYC").Value)
                        nQtyp = Val(DataGridView1.CurrentRow.Cells("QTYP").Value)

                        Dim mPackSz As Decimal = 0
                        Dim mWtPkng As Decimal = 0

                        mPackSz = Val(packsize.Text)
                        mWtPkng = Val(wtpunit.Text)

                        Dim nmsqt As Decimal = 0

                        ' nmsqt is wtpunit per packsize piece, used to value the qtyp part for
                        ' SQM.
                        nmsqt = calcDiv(mWtPkng, mPackSz)

                        Select Case UCase(mPkng)
                            Case "SQM"
                                ' SQM reverses the split done in the qty branch. Example: qtyc 2,
                                ' qtyp 2, wtpunit 10 and packsize 4 give nmsqt 2.5 and qty 20 + 5
                                ' = 25.
                                lqty = (nQtyc * mWtPkng) + (nQtyp * nmsqt)
                            Case "PCS"
                                ' PCS, SET and BOX all count qtyc as full packs of packsize plus
                                ' the loose qtyp. Example: qtyc 3, qtyp 5 and packsize 10 give qty
                                ' 35, the inverse of the BOX split.
                                lqty = (nQtyc * (mPackSz)) 'caculate lcb qty base on msq
                                lqty = lqty + nQtyp
                            Case "SET"
                                lqty = (nQtyc * (mPackSz)) 'caculate lcb qty base on msq
                                lqty = lqty + nQtyp
                            Case "BOX"
                                lqty = (nQtyc * (mPackSz)) 'caculate lcb qty base on msq
                                lqty = lqty + nQtyp
                        End Select

                        ' qtyc and qtyp are left as typed; they are not split again from the new
                        ' qty.
                        DataGridView1.CurrentRow.Cells("QTY").Value = lqty

                        ' The money columns follow from the new qty, in the same order and with
                        ' the same rounding as in the qty branch.
                        DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)

                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If

                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If
                    ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTYP" Then

                        ' This branch repeats the QTYC calculation, so a change to one of these
                        ' two branches should be made in the other as well.
                        Dim mPkng As String
                        mPkng = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)

                        Dim lqty As Decimal = 0
                        lqty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)

                        Dim nQtyc As Decimal = 0
                        Dim nQtyp As Decimal = 0

                        nQtyc = Val(DataGridView1.CurrentRow.Cells("QTYC").Value)
                        nQtyp = Val(DataGridView1.CurrentRow.Cells("QTYP").Value)

                        Dim mPackSz As Decimal = 0
                        Dim mWtPkng As Decimal = 0

                        mPackSz = Val(packsize.Text)
                        mWtPkng = Val(wtpunit.Text)

                        Dim nmsqt As Decimal = 0

                        nmsqt = calcDiv(mWtPkng, mPackSz)

                        Select Case UCase(mPkng)
                            Case "SQM"
                                lqty = (nQtyc * mWtPkng) + (nQtyp * nmsqt)
                            Case "PCS"
                                lqty = (nQtyc * (mPackSz)) 'caculate lcb qty base on msq
                                lqty = lqty + nQtyp
                            Case "SET"
                                lqty = (nQtyc * (mPackSz)) 'caculate lcb qty base on msq
                                lqty = lqty + nQtyp
                            Case "BOX"
                                lqty = (nQtyc * (mPackSz)) 'caculate lcb qty base on msq
                                lqty = lqty + nQtyp
                        End Select

                        DataGridView1.CurrentRow.Cells("QTY").Value = lqty

                        DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)

                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                        If Val(DataGridView1.CurrentRow.Cells("qty").Value) > 0 Then
                            If Val(DataGridView1.CurrentRow.Cells("qty").Value) > Val(stockqty.Text) Or Val(stockqty.Text) <= 0 Then
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.Pink
                            Else
                                DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                            End If

                        Else
                            DataGridView1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                        End If

                    ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "RATE" Then
                        ' A negative rate is rejected in the same way as a negative qty, before
                        ' any amount changes.
                        If Val(DataGridView1.CurrentRow.Cells("rate").Value) < 0 Then
                            mErrMessage = "Negative Rate is not allowed!"
                            .CurrentCell.Selected = True
                            Beep()
                            Exit Sub
                        End If
                        ' Amount is recomputed from qty and the new rate. The row colour is left
                        ' alone because qty did not change.
                        DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)
                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)

                    ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "AMOUNT" Then
                    ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCPCT" Then
                        ' A hand-edited amount stays as entered, so editing discpct works from
                        ' that amount rather than from qty × rate.
                        DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100), 0)
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)
                        DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)
                    ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCAMNT" Then
                        ' Editing discamnt directly only changes netamnt; discpct and invdisca are
                        ' not updated to match. Example: amount 37.5 with discamnt 5 gives netamnt
                        ' 32.5.
                        DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value), 2)
                    ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "NETAMNT" Then
                    End If

                End With
            End If
        End If
        ' Runs after every branch that finishes, including columns with no action and the cases
        ' where the grid was skipped.
        RefrTotal()

    End Sub

#End Region

End Class
