Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Saves the voucher in stages. It validates the form and checks stock, then writes the glmast
    ''' header. It replaces the ictran lines by flagging the old ones, inserting the new ones and
    ''' deleting whatever is still flagged. It calls ADGLLink.GenrGLLink, then uses the same flag,
    ''' insert and delete pattern on the ictrancons batch rows. Every stage after validation runs
    ''' only while mErrMessage is empty. Any failure shows a message and exits, so stages that
    ''' already ran stay applied.
    ''' </summary>
    Private Sub cmdsav_Click(sender As Object, e As System.EventArgs) Handles cmdSav.Click
        ' The salesperson combo is bound with ValueMember acctcode in the Load handler, so its
        ' SelectedValue is the account code that ends up in spercode.
        spercode.Text = sperdesc.SelectedValue
        ' Totals are refreshed before the checks below, which read tamount and the grid rows.
        RefrTotal()
        ' Each check below is guarded by misErrors <= 0, so only the first failing check shows a
        ' warning. For example, a blank date together with a zero amount reports only the date.
        misErrors = 0
        Dim varRes As VariantType
        If misErrors <= 0 And IsDBNull(vochdate.Value) Then
            varRes = MsgBox("Date not properly entered!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(tamount.Text) = 0 Then
            varRes = MsgBox("Amount not exist, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        ' An empty grid stops the save, because the header is never written without at least one
        ' line.
        If misErrors <= 0 And DataGridView1.Rows.Count() <= 0 Then
            varRes = MsgBox("No Child Transactions exist, save will not process further", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(corrcode.Text)) <= 0 Then
            varRes = MsgBox("Invalid Party Code, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        ' Any validation failure returns focus to the date field and stops before anything is
        ' written.
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If
        Dim Cntr As Integer
        Dim Itmcde As Double
        Dim Loccde As Double
        Dim GtQty As Double
        ' Users of type "S" or "A" skip the stock check. For everyone else, each row with a
        ' positive qty is compared with GetStock for its item and location.
        If sUserType = "S" Or sUserType = "A" Then
        Else
            For Cntr = 0 To DataGridView1.Rows.Count() - 1
                If Val(DataGridView1.Rows(Cntr).Cells("qty").Value) > 0 Then
                    Itmcde = 0
                    Loccde = 0
                    GtQty = 0
                    Itmcde = Val(DataGridView1.Rows(Cntr).Cells("itemcode").Value)
                    Loccde = Val(DataGridView1.Rows(Cntr).Cells("locacode").Value)
                    GtQty = GetStock(Itmcde, Loccde)
                    ' The first row whose stock is zero or less, or is below the row's qty, is
                    ' tinted pink and stops the loop. For example, qty 5 against stock 3 blocks
                    ' the save. Rows checked earlier that passed are reset to white, and rows
                    ' after the failing one keep their previous colour.
                    If GtQty <= 0 Or Val(DataGridView1.Rows(Cntr).Cells("qty").Value) > GtQty Then
                        DataGridView1.Rows(Cntr).DefaultCellStyle.BackColor = Color.Pink
                        varRes = MsgBox("Insufficient Stock for Some Items, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
                        misErrors = misErrors + 1
                        Exit For
                    Else
                        DataGridView1.Rows(Cntr).DefaultCellStyle.BackColor = Color.White
                    End If
                End If
            Next
        End If
        ' A stock failure blocks the save in the same way as the field checks above.
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If

        mCommCode = ""
        ' The commission code is read from adsetup for the voucher's branch.
        mCommCode = Trim(getitem(dsnCompType, dsnCompStr, "select commcode from adsetup where brancode=" & Val(brancode.Text) & ""))

        Dim DocDate As String
        Dim PostDate As String
        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""
        spercode.Text = sperdesc.SelectedValue
        ' DocDate is built as yyyyMMdd text because the posted-period test below compares strings.
        ' It orders correctly only when postdate is stored in the same layout.
        DocDate = Format(vochdate.Value, "yyyyMMdd")
        PostDate = ""
        ' The latest posting date from adposting marks the end of the closed period. An empty
        ' result leaves the voucher date unchecked.
        PostDate = getitem(dsnCompType, dsnCompStr, "select max(postdate) as postdate from adposting ")
        If IsDBNull(PostDate) Then
        ElseIf Len(Trim(PostDate)) > 0 Then
            ' A voucher dated on the last posted date or earlier is refused, because the
            ' comparison uses <=.
            If DocDate <= Trim(PostDate) Then
                varRes = MsgBox("Cannot enter transactions in Posted Period", MsgBoxStyle.OkOnly, "WARNING")
                misErrors = misErrors + 1
            End If
        End If
        ' This exit leaves focus where it is, unlike the validation exits above.
        If misErrors > 0 Then Exit Sub
        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""
        ' InitReco sets CurRec to VariantType.Empty (0) when the voucher was not found and to
        ' VariantType.Null (1) when it was. CurRec <= 0 therefore means there is no stored record.
        ' In that case, or when vochno is blank or still "**NEW**", ChckGLVno issues a number from
        ' the date, type and branch.
        If CurRec <= 0 Or Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then
            vochno.Text = ChckGLVno(vochdate.Value, vochtype.Text, brancode.Text)

        End If
        ' At this point mQuery holds only a where-clause over branch, type and number, which
        ' check_tranexist uses to test for an existing header row.
        mQuery = "brancode=" & Val(brancode.Text) & " and  vochtype='" & SqlText(Trim(vochtype.Text)) & "' "
        mQuery = mQuery & "and vochno='" & SqlText(Trim(vochno.Text)) & "' "
        If check_tranexist(dsnCompType, dsnCompStr, "glmast" + sYearTag, mQuery) Then
        Else
            ' A new header gets a stub row holding only its keys, cleared cancel fields and the
            ' entry user and time. The update below fills in every other column for new and
            ' existing vouchers alike.
            mQuery = "Insert Into glmast" + sYearTag + "(brancode,vochtype,vochno,"
            mQuery = mQuery & "iscancel,cancuser,cancdate,entruser,entrdate) "
            mQuery = mQuery & "" _
                  & "Values(" & Val(brancode.Text) & ",'" & SqlText(vochtype.Text) & "',"
            mQuery = mQuery & "'" & SqlText(Trim(vochno.Text)) & "'," _
                            & "0,'','','" + sUserId + "','" & Format(Now, "yyyyMMdd HH:mm") & "'"
            mQuery = mQuery & ")"
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            Else
                ' CurRec is set to 1 (VariantType.Null) once the stub exists, so the voucher now
                ' counts as a stored record.
                CurRec = VariantType.Null
            End If
        End If
        If Len(Trim(mErrMessage)) <= 0 Then
            ' Text fields are escaped in two ways. Some have their single quotes removed, so
            ' "it's" is stored as "its". The others have quotes doubled, the same as SqlText does,
            ' so the apostrophe survives.
            mQuery = "Update glmast" + sYearTag + " Set "
            mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
            mQuery = mQuery & "squoteno='" & Trim(Replace(squoteno.Text, "'", "")) & "',"
            mQuery = mQuery & "corrcode='" & Replace(corrcode.Text, "'", "''") & "',"
            ' corrdesc and prtyname are both taken from the party name box.
            mQuery = mQuery & "corrdesc='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "prtyname='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "address='" & Trim(Replace(address.Text, "'", "")) & "',"
            mQuery = mQuery & "telno='" & Trim(Replace(telno.Text, "'", "")) & "',"
            mQuery = mQuery & "spercode='" & Replace(spercode.Text, "'", "''") & "',"
            mQuery = mQuery & "sperdesc='" & Replace(sperdesc.Text, "'", "''") & "',"

            mQuery = mQuery & "cartamnt=" & Val(cartamnt.Text) & ","
            mQuery = mQuery & "invdisca=" & Val(invdisca.Text) & ","
            mQuery = mQuery & "invdiscp=" & Val(invdiscp.Text) & ","
            mQuery = mQuery & "remarks='" & Trim(Replace(remarks.Text, "'", "")) & "',"
            mQuery = mQuery & "vochseqno=21,"
            ' The header's sales amount comes from the net amount box, not from tamount.
            mQuery = mQuery & "salesamnt=" & Val(nnetamnt.Text) & ","
            ' The cancel fields are cleared on every save, so saving a voucher that was marked
            ' cancelled makes it active again.
            mQuery = mQuery & "iscancel=0,cancuser='',cancdate=null,"
            mQuery = mQuery & "updtuser='" + sUserId + "',"
            mQuery = mQuery & "updtdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
            mQuery = mQuery & "where vochtype='" & SqlText(vochtype.Text) & "' "
            mQuery = mQuery & "and vochno='" & SqlText(vochno.Text) & "' "
            mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        ' Every existing line of this voucher is flagged iscancel=1 first. The fresh lines are
        ' inserted with iscancel=0, and the flagged ones are deleted afterwards. If the insert
        ' fails, the method exits before the delete, so the old lines stay flagged but are not
        ' lost.
        If Len(Trim(mErrMessage)) <= 0 Then
            mQuery = "update ictran" + sYearTag + " set iscancel=1 " & _
                    "Where vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        Dim Tmp_Query As String
        Dim Sr_No As Integer
        Dim Btch_No As String
        Tmp_Query = ""
        Btch_No = ""
        ' All line inserts are joined into one string, each ending in ";", and sent in a single
        ' exec_sql call. Rows with a null itemcode, such as a blank trailing row, are skipped.
        ' tranno is taken from the grid's first column.
        If Len(Trim(mErrMessage)) <= 0 Then
            mtranno = 0
            For Sr_No = 0 To DataGridView1.Rows.Count() - 1
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("itemcode").Value) Then Continue For
                mtranno = Val(DataGridView1.Rows(Sr_No).Cells(0).Value)
                Btch_No = ""
                Tmp_Query = Tmp_Query & "Insert Into ictran" + sYearTag + "(brancode,vochtype,vochno,tranno,"
                Tmp_Query = Tmp_Query & "vochdate,locacode,itemcode,itemdesc,batchid,pkngunit,"
                Tmp_Query = Tmp_Query & "qty,qtyc,qtyp,rate,amount,"
                Tmp_Query = Tmp_Query & "discpct,discamnt,staxpct,staxamnt,netamnt,"
                Tmp_Query = Tmp_Query & "invdiscp,invdisca,commpct,commamnt,qtydsp,"
                Tmp_Query = Tmp_Query & "calccost,costqty,costrate,costamnt,"
                Tmp_Query = Tmp_Query & "stcktran,vochtypeno,drcrtype,drcrsign,"
                Tmp_Query = Tmp_Query & "drqty,dramount,crqty,cramount,"
                Tmp_Query = Tmp_Query & "iscancel) "
                Tmp_Query = Tmp_Query & "" _
                        & "Values(" & Val(brancode.Text) & ",'" & SqlText(vochtype.Text) & "','" & SqlText(vochno.Text) & "',"
                Tmp_Query = Tmp_Query & "" & mtranno & ","
                Tmp_Query = Tmp_Query & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                ' A line with no location is written to location 1.
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("locacode").Value) Then
                    Tmp_Query = Tmp_Query & "1,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("locacode").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("itemcode").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("itemcode").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("itemdesc").Value) Then
                    Tmp_Query = Tmp_Query & "'',"
                Else
                    Tmp_Query = Tmp_Query & "'" & Replace(Trim(DataGridView1.Rows(Sr_No).Cells("itemdesc").Value), "'", "''") & "',"
                End If
                ' Btch_No is always empty here, so the ictran lines carry no batch. Batch detail
                ' goes to ictrancons further down.
                Tmp_Query = Tmp_Query & "'" & Btch_No & "',"
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("pkngunit").Value) Then
                    Tmp_Query = Tmp_Query & "'',"
                Else
                    Tmp_Query = Tmp_Query & "'" & Replace(Trim(DataGridView1.Rows(Sr_No).Cells("pkngunit").Value), "'", "''") & "',"
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("qty").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("qty").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("qtyc").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("qtyc").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("qtyp").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("qtyp").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("rate").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("rate").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("amount").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("amount").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("discpct").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("discpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("discamnt").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("discamnt").Value) & ","
                End If
                ' staxpct and staxamnt are written as zero on every line.
                Tmp_Query = Tmp_Query & "0,0,"
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("netamnt").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("netamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("invdiscp").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("invdiscp").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(Sr_No).Cells("invdisca").Value) Then
                    Tmp_Query = Tmp_Query & "0,"
                Else
                    Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("invdisca").Value) & ","
                End If
                ' commpct, commamnt and qtydsp are zero, and calccost is 1.
                Tmp_Query = Tmp_Query & "0,0,0,"
                Tmp_Query = Tmp_Query & "1,"
                ' Cost figures are written as outgoing, negative values. The cost rate is netamnt
                ' divided through calcDiv by qty and rounded to 4 places.
                Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("qty").Value) * -1 & ","
                Tmp_Query = Tmp_Query & "" & Math.Round(calcDiv(Val(DataGridView1.Rows(Sr_No).Cells("netamnt").Value), Val(DataGridView1.Rows(Sr_No).Cells("qty").Value)), 4) & ","
                Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("netamnt").Value) * -1 & ","
                Tmp_Query = Tmp_Query & "1,"
                ' The constants fill vochtypeno, drcrtype 'C' and drcrsign -1. The stcktran value
                ' 1 is written just above.
                Tmp_Query = Tmp_Query & "41,'C',-1,"
                Tmp_Query = Tmp_Query & "0,"
                Tmp_Query = Tmp_Query & "0,"
                ' The line is posted on the credit side. With qty 4 and netamnt 10, drqty and
                ' dramount are 0, crqty is 4 and cramount is 10, while costqty is -4 and costamnt
                ' is -10.
                Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("qty").Value) & ","
                Tmp_Query = Tmp_Query & "" & Val(DataGridView1.Rows(Sr_No).Cells("netamnt").Value) & ","
                Tmp_Query = Tmp_Query & "0);"
            Next
        End If
        ' The batch runs only when at least one grid row produced an insert.
        If Len(Trim(mErrMessage)) <= 0 And Len(Trim(Tmp_Query)) > 0 Then
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, Tmp_Query)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        If Len(Trim(mErrMessage)) <= 0 Then
            ' The lines still flagged are the ones that existed before this save. Removing them
            ' leaves only the set just inserted.
            mQuery = "Delete From ictran" + sYearTag + " Where iscancel=1 and vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' " _
                & "and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' netamnt is recomputed in the table as amount minus discamnt plus staxamnt, with
            ' nulls treated as 0. Because staxamnt was written as 0, amount 100 with discamnt 10
            ' gives 90.
            mQuery = "update ictran" + sYearTag + " set netamnt=(amount-isnull(discamnt,0))+isnull(staxamnt,0) " & _
                    "Where vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        ' This call runs after the final ictran lines are in place. Every earlier failure has
        ' already exited, so mErrMessage is empty when it is reached.
        ADGLLink.GenrGLLink(brancode.Text, vochtype.Text, vochno.Text)
        If Len(Trim(mErrMessage)) <= 0 Then
            ' The batch allocations use the same pattern as the lines. All existing ictrancons
            ' rows for the voucher are flagged first, and whatever remains flagged after
            ' reallocation is deleted.
            mQuery = "update ictrancons" + sYearTag + " set iscancel=1 " & _
                    "Where vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        Dim dtCons As DataTable
        Dim Row_No As Integer
        Dim Tmp_Rate As Double
        Dim TotDiv As Double
        Dim asgnqty As Double
        Dim CumQty As Double
        Dim avlstk As Double
        Dim dtBatches As DataTable
        Dim Lpstk As Integer
        Dim Irate As Double
        Dim curramount As Double
        If Len(Trim(mErrMessage)) <= 0 Then
            Btch_No = ""
            mtranno = 0
            ' Each grid line with an item is matched to ictrancons rows by branch, type, number,
            ' location, item and tranno.
            For Row_No = 0 To DataGridView1.Rows.Count() - 1
                If IsDBNull(DataGridView1.Rows(Row_No).Cells("itemcode").Value) Then Continue For
                mtranno = Val(DataGridView1.Rows(Row_No).Cells(0).Value)
                Itmcde = 0
                Loccde = 0
                GtQty = 0
                TotDiv = 0
                Tmp_Rate = 0
                Irate = 0
                curramount = 0
                asgnqty = 0
                Btch_No = ""
                If IsDBNull(DataGridView1.Rows(Row_No).Cells("locacode").Value) Then
                Else
                    Loccde = Val(DataGridView1.Rows(Row_No).Cells("locacode").Value)
                End If
                If IsDBNull(DataGridView1.Rows(Row_No).Cells("itemcode").Value) Then
                Else
                    Itmcde = Val(DataGridView1.Rows(Row_No).Cells("itemcode").Value)
                End If
                If IsDBNull(DataGridView1.Rows(Row_No).Cells("qty").Value) Then
                Else
                    GtQty = Val(DataGridView1.Rows(Row_No).Cells("qty").Value)
                End If
                Tmp_Rate = Math.Round(calcDiv(Val(DataGridView1.Rows(Row_No).Cells("netamnt").Value), Val(DataGridView1.Rows(Row_No).Cells("qty").Value)), 4)
                ' Lines with a zero location, item or qty get no batch rows, so any old rows for
                ' them are removed by the final delete.
                If Loccde <> 0 And Itmcde <> 0 And GtQty <> 0 Then
                    asgnqty = 0
                    ' The batch quantity already held by this line's flagged rows is summed. A
                    ' null sum counts as zero.
                    mQuery = "select sum(batchqty) as batchqty from ictrancons" & sYearTag & _
                            " Where iscancel=1 "
                    mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " and vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
                    mQuery = mQuery & "and locacode=" & Loccde & " and itemcode=" & Itmcde & " "
                    mQuery = mQuery & "and tranno=" & mtranno & " "
                    dtCons = getdata(dsnCompType, dsnCompStr, mQuery)
                    If dtCons.Rows.Count > 0 Then
                        If IsDBNull(dtCons.Rows(0).Item("batchqty")) Then
                        Else
                            asgnqty = Val(dtCons.Rows(0).Item("batchqty"))
                        End If
                    End If
                    ' When the flagged rows already cover the line's qty, they are reactivated
                    ' with the current voucher date instead of being allocated again.
                    If asgnqty = GtQty Then
                        mQuery = "update ictrancons" & sYearTag & " set vochdate='" & Format(vochdate.Value, DLLModule.sDtQuery) & "'" & ","
                        mQuery = mQuery & "iscancel=0 where brancode=" & Val(brancode.Text) & " "
                        mQuery = mQuery & "and vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
                        mQuery = mQuery & "and locacode=" & Loccde & " and itemcode=" & Itmcde & " "
                        mQuery = mQuery & "and tranno=" & mtranno & " "
                        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                        If Len(Trim(mErrMessage)) > 0 Then
                            MsgBox(mErrMessage)
                            Exit Sub
                        End If
                        Continue For
                    Else
                        ' Available stock per batch is the sum of active batchqty for this item
                        ' and location across every branch and voucher in the year table. Only
                        ' batches with a positive balance are kept, ordered by BatchId, so the
                        ' lowest BatchId is consumed first.
                        mQuery = "select a.BatchId,sum(a.batchqty) as Stock "
                        mQuery = mQuery & "from ictrancons" & sYearTag & " a "
                        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.itemcode=" & Itmcde & " "
                        mQuery = mQuery & "and a.locacode=" & Loccde & " "
                        mQuery = mQuery & "group by a.BatchId "
                        mQuery = mQuery & "having sum(a.batchqty)>0 "
                        mQuery = mQuery & "order by a.BatchId "
                        dtBatches = getdata(dsnCompType, dsnCompStr, mQuery)
                        ' When no batch has stock, or the first BatchId is null, the line gets no
                        ' batch rows.
                        If dtBatches.Rows.Count <= 0 Then
                        Else

                            If IsDBNull(dtBatches.Rows(0).Item("batchid")) Then
                            Else
                                avlstk = 0
                                CumQty = GtQty
                                ' Each batch gives the smaller of its stock and the quantity still
                                ' needed, written as a negative batchqty. For example, needing 10
                                ' from batches holding 6 and 8 writes -6 and then -4. If total
                                ' stock is short, the loop ends with part of the qty unallocated.
                                For Lpstk = 0 To dtBatches.Rows.Count - 1
                                    If IsDBNull(dtBatches.Rows(Lpstk).Item("Stock")) Then Continue For
                                    avlstk = Val(dtBatches.Rows(Lpstk).Item("Stock"))
                                    If avlstk > CumQty Then
                                        avlstk = CumQty
                                    End If
                                    mQuery = "Insert Into ictrancons" & sYearTag & "(brancode,vochdate,vochtype,vochno,locacode,itemcode,tranno,batchid,"
                                    mQuery = mQuery & "consentry,batchqty,batchrate,batchamnt,"
                                    mQuery = mQuery & "iscancel) "
                                    mQuery = mQuery & "" _
                                        & "Values(" & Val(brancode.Text) & ","
                                    mQuery = mQuery & "'" & Format(vochdate.Value, DLLModule.sDtQuery) & "',"
                                    mQuery = mQuery & "'" & SqlText(vochtype.Text) & "','" & SqlText(Trim(vochno.Text)) & "',"
                                    mQuery = mQuery & "" & Loccde & ","
                                    mQuery = mQuery & "" & Itmcde & "," & mtranno & ","
                                    mQuery = mQuery & "'" & SqlText(Convert.ToString(dtBatches.Rows(Lpstk).Item("batchid"))) & "',"
                                    ' consentry is 1, and batchrate and batchamnt are written as
                                    ' zero.
                                    mQuery = mQuery & "1," & avlstk * -1 & ","
                                    mQuery = mQuery & "0,0,"
                                    mQuery = mQuery & "0)"
                                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                                    If Len(Trim(mErrMessage)) > 0 Then
                                        MsgBox(mErrMessage)
                                        Exit Sub
                                    End If
                                    CumQty = CumQty - avlstk
                                    If CumQty <= 0 Then Exit For
                                Next
                                On Error GoTo 0
                            End If
                        End If
                    End If
                End If
            Next
        End If
        If Len(Trim(mErrMessage)) <= 0 Then
            ' Rows still flagged are old allocations that were neither reactivated nor replaced,
            ' so they are dropped here.
            mQuery = "Delete From ictrancons" + sYearTag + " Where iscancel=1 and vochtype='" & SqlText(vochtype.Text) & "' and vochno='" & SqlText(vochno.Text) & "' "
            mQuery = mQuery & "and brancode=" & Val(brancode.Text) & " "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        ' Each failing step exits on its own, so in practice this point is reached with an empty
        ' message. The else branch then applies.
        If Len(Trim(mErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed ...... " & Trim(mErrMessage))
        Else
            ' After a successful save the form returns to browse mode on the stored voucher.
            ' CurRec is 1 and the current date follows the voucher date. The form is then refilled
            ' the same way InitReco ends.
            mCurrDate = vochdate.Value
            AddMode = VariantType.Empty
            CurRec = VariantType.Null
            RefrForm()
            ActiForm()
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a SQL string literal. For example,
    ''' "it's" becomes "it''s", and the database stores it as "it's".
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
