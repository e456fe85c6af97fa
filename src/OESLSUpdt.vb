' Views, creates, edits and cancels one voucher (vochtype, vochno, brancode). The header is in
' glmast and the related rows are in ictran, gltran and ictrancons. Two fields drive every method:
' AddMode is VariantType.Empty while browsing and Null while adding or editing, and CurRec is
' Empty until a saved record is loaded. RefrForm fills the header, the party details and the
' cancelled and returns-exist flags. ActiForm then sets which controls are editable and calls
' ButtRefr, which enables toolbar buttons from those flags and the Alow* permissions. Cancelling
' marks the voucher's rows as cancelled instead of deleting them, then rebuilds its icitemstock
' rows.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' State numbers compared as integers: VariantType.Empty is 0 and VariantType.Null is 1, so
    ''' AddMode &gt;= 1 means add or edit mode and CurRec &gt; 0 means a saved record is shown.
    ''' misErrors counts failed cancellations.
    ''' </summary>
    Dim CurRec, AddMode, misErrors As VariantType
    ''' <summary>
    ''' Holds the string returned by exec_sql. The cancel sequence treats an empty or blank string
    ''' as success and anything else as the error text.
    ''' </summary>
    Dim mErrMessage As String
    Dim mCurrDate As Date
    ''' <summary>
    ''' Add, edit, delete and print permissions that ButtRefr combines with the record state to
    ''' enable the toolbar buttons.
    ''' </summary>
    Dim AlowAdd, AlowEdt, AlowDel, AlowPrnt As Boolean

    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents tamount As System.Windows.Forms.TextBox
    Friend WithEvents tdiscamnt As System.Windows.Forms.TextBox
    Friend WithEvents BAdd1 As System.Windows.Forms.Button
    Friend WithEvents BDel1 As System.Windows.Forms.Button
    Friend WithEvents brancode As System.Windows.Forms.TextBox
    Friend WithEvents prtyname As System.Windows.Forms.TextBox
    Friend WithEvents telno As System.Windows.Forms.TextBox
    Friend WithEvents address As System.Windows.Forms.TextBox
    Friend WithEvents spercode As System.Windows.Forms.TextBox
    Friend WithEvents squoteno As System.Windows.Forms.TextBox
    Friend WithEvents sperdesc As System.Windows.Forms.ComboBox
    Friend WithEvents isCancel As System.Windows.Forms.Label
    Friend WithEvents vochdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents vochtype As System.Windows.Forms.TextBox
    Friend WithEvents vochno As System.Windows.Forms.TextBox
    Friend WithEvents h_corrcode As System.Windows.Forms.Button
    Friend WithEvents corrcode As System.Windows.Forms.TextBox
    Friend WithEvents cmdNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdEdt As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdRev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrintDC As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdInvcs As System.Windows.Forms.ToolStripButton
    Friend WithEvents remarks As System.Windows.Forms.TextBox
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents nnetamnt As System.Windows.Forms.TextBox
    Friend WithEvents cartamnt As System.Windows.Forms.TextBox
    Friend WithEvents invdiscp As System.Windows.Forms.TextBox
    Friend WithEvents invdisca As System.Windows.Forms.TextBox
    Friend WithEvents txtunitlength As System.Windows.Forms.Label
    Friend WithEvents txtunitwidth As System.Windows.Forms.Label
    Friend WithEvents unitwidth As System.Windows.Forms.TextBox
    Friend WithEvents unitlength As System.Windows.Forms.TextBox
    Friend WithEvents pkngunit As System.Windows.Forms.TextBox
    Friend WithEvents txtwtpunit As System.Windows.Forms.Label
    Friend WithEvents wtpunit As System.Windows.Forms.TextBox
    Friend WithEvents txtpkngunit As System.Windows.Forms.Label
    Friend WithEvents txtpacksize As System.Windows.Forms.Label
    Friend WithEvents packsize As System.Windows.Forms.TextBox
    Friend WithEvents GridStock As System.Windows.Forms.DataGridView
    Friend WithEvents stockqty As System.Windows.Forms.TextBox
    Friend WithEvents txtstockqty As System.Windows.Forms.Label
    Friend WithEvents locacode As System.Windows.Forms.TextBox
    Friend WithEvents txtlocacode As System.Windows.Forms.Label
    Friend WithEvents itemcode As System.Windows.Forms.TextBox
    Friend WithEvents itemdesc As System.Windows.Forms.TextBox
    Friend WithEvents pickQuote As System.Windows.Forms.Button
    Friend WithEvents ReturnsExist As System.Windows.Forms.Label

    ''' <summary>
    ''' Redraws the header, party, flags, grid and totals. In browse mode, or when starting a new
    ''' record, it first clears every field, then either stamps a new voucher or reloads the stored
    ''' header. In edit mode with a loaded record it keeps the typed values and only refreshes the
    ''' party and the returns flag.
    ''' </summary>
    Private Sub RefrForm()
        Dim rs1 As DataTable
        ' True in browse mode (AddMode 0) or when a new record has just been started (AddMode 1,
        ' CurRec 0). Editing an existing record (AddMode 1, CurRec > 0) skips the reset so unsaved
        ' edits survive.
        If AddMode = VariantType.Empty Or (AddMode = VariantType.Null And CurRec = VariantType.Empty) Then
            isCancel.Visible = False
            txtMessage.Text = ""

            squoteno.Text = ""
            corrcode.Text = ""
            prtyname.Text = ""
            address.Text = ""
            telno.Text = ""

            spercode.Text = ""
            sperdesc.Text = ""

            ' Amount boxes are reset to the text "0", so totals and discounts start from zero
            ' rather than blank.
            tamount.Text = 0
            tamount.Text = 0
            tdiscamnt.Text = 0
            nnetamnt.Text = 0

            cartamnt.Text = 0
            cartamnt.Text = 0

            remarks.Text = ""
            invdiscp.Text = 0
            invdisca.Text = 0

            ' With no saved record, only add mode gets the "**NEW**" placeholder and today's date.
            ' A browse refresh with CurRec 0 just leaves the cleared fields.
            If CurRec <= 0 Then
                If AddMode = VariantType.Null Then
                    vochno.Text = "**NEW**"
                    vochdate.Value = CDate(Format(mCurrDate, sDTDefaultFMT))
                End If
            Else
                If Len(Trim(vochno.Text)) <> 0 Then
                    ' Reloads the header by voucher type, number and branch. The text values are
                    ' escaped, and the branch is passed through Val so it enters the SQL as a
                    ' number.
                    mQuery = "Select * from glmast" + sYearTag + " where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                    rs1 = getdata(dsnCompType, dsnCompStr, mQuery)

                    ' If no header row matches, the fields stay in the cleared state set above.
                    If rs1.Rows.Count >= 1 Then
                        ' Any iscancel above zero counts as cancelled. Null or zero leaves the
                        ' cancelled label hidden, which ButtRefr then uses to allow edit, delete
                        ' and print.
                        isCancel.Visible = IIf(IsDBNull(rs1.Rows(0)("iscancel")), False, IIf(rs1.Rows(0)("iscancel") <= 0, False, True))
                        vochno.Text = IIf(IsDBNull(rs1.Rows(0)("vochno")), "", rs1.Rows(0)("vochno"))
                        vochdate.Value = CDate(Format(rs1.Rows(0)("vochdate"), sDTDefaultFMT))
                        squoteno.Text = IIf(IsDBNull(rs1.Rows(0)("squoteno")), "", rs1.Rows(0)("squoteno"))
                        corrcode.Text = IIf(IsDBNull(rs1.Rows(0)("corrcode")), "", rs1.Rows(0)("corrcode"))

                        prtyname.Text = IIf(IsDBNull(rs1.Rows(0)("prtyname")), "", rs1.Rows(0)("prtyname"))
                        address.Text = IIf(IsDBNull(rs1.Rows(0)("address")), "", rs1.Rows(0)("address"))
                        telno.Text = IIf(IsDBNull(rs1.Rows(0)("telno")), "", rs1.Rows(0)("telno"))

                        spercode.Text = IIf(IsDBNull(rs1.Rows(0)("spercode")), "", rs1.Rows(0)("spercode"))
                        sperdesc.Text = IIf(IsDBNull(rs1.Rows(0)("sperdesc")), "", rs1.Rows(0)("sperdesc"))

                        cartamnt.Text = IIf(IsDBNull(rs1.Rows(0)("cartamnt")), 0, rs1.Rows(0)("cartamnt"))

                        If IsDBNull(rs1.Rows(0)("remarks")) Then
                            remarks.Text = ""
                        Else
                            remarks.Text = rs1.Rows(0)("remarks")
                        End If

                        ' A null invdisca or invdiscp keeps the 0 written during the reset instead
                        ' of overwriting it.
                        If IsDBNull(rs1.Rows(0)("invdisca")) Then
                        Else
                            invdisca.Text = Val(rs1.Rows(0)("invdisca"))
                        End If

                        If IsDBNull(rs1.Rows(0)("invdiscp")) Then
                        Else
                            invdiscp.Text = Val(rs1.Rows(0)("invdiscp"))
                        End If
                    End If

                End If
            End If
        End If

        ' Runs in every mode, even with an empty corrcode. When the account exists in glaccts, its
        ' description, address and phone replace the values just read from the header. Otherwise
        ' the header values stay.
        mQuery = "Select * from glaccts" + sYearTag + " where brancode=" & Val(brancode.Text) & " and acctcode='" + MySqlHelper.EscapeString(corrcode.Text) + "' "
        rs1 = getdata(dsnCompType, dsnCompStr, mQuery)
        If rs1.Rows.Count >= 1 Then
            prtyname.Text = IIf(IsDBNull(rs1.Rows(0)("acctdesc")), "", rs1.Rows(0)("acctdesc"))
            address.Text = IIf(IsDBNull(rs1.Rows(0)("address")), "", rs1.Rows(0)("address"))
            telno.Text = IIf(IsDBNull(rs1.Rows(0)("telno")), "", rs1.Rows(0)("telno"))

        End If

        ' Returns are non-cancelled SRT vouchers in the same branch whose sinvno equals this
        ' voucher number. Any match shows the label, and ButtRefr then blocks edit and delete for
        ' ordinary users.
        ReturnsExist.Visible = False
        If Len(Trim(vochno.Text)) <> 0 Then
            mQuery = "sinvno='" + MySqlHelper.EscapeString(Trim(vochno.Text)) + "' and brancode=" & Val(brancode.Text) & " "
            mQuery += "and vochtype='SRT' "
            mQuery += "and (iscancel is null or iscancel<=0) "
            If check_tranexist(dsnCompType, dsnCompStr, "glmast" + sYearTag + "", mQuery) = True Then
                ReturnsExist.Visible = True
            End If

        End If

        ' The lines grid and totals are refreshed last, after the header and flags they depend on.
        PopDataGridView1()
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Switches controls between read-only browsing (AddMode 0) and editing (AddMode &gt;= 1), then
    ''' refreshes the toolbar. Edit and delete in ButtRefr read isCancel and ReturnsExist, so
    ''' RefrForm should have run for the current record first.
    ''' </summary>
    Private Sub ActiForm()
        TabControl1.SelectedTab = TabPage1


        If AddMode >= 1 Then
            vochdate.Enabled = True
        Else
            vochdate.Enabled = False
        End If

        squoteno.ReadOnly = True

        ' Party code, party lookup and salesperson can be changed only in add or edit mode. The
        ' quote number is never typed directly.
        corrcode.ReadOnly = IIf(AddMode >= 1, False, True)
        h_corrcode.Enabled = IIf(AddMode >= 1, True, False)
        sperdesc.Enabled = IIf(AddMode >= 1, True, False)

        ' Ordinary users may pick a quote only for a new record or one with no quote yet. For
        ' example, editing a saved voucher with squoteno "Q1" leaves the button off.
        pickQuote.Enabled = IIf(AddMode >= 1 And (CurRec <= 0 Or Len(Trim(squoteno.Text)) <= 0), True, False)
        ' Users of type "S" or "A" may pick a quote whenever the form is in add or edit mode, even
        ' if one is already linked.
        If sUserType = "S" Or sUserType = "A" Then
            pickQuote.Enabled = IIf(AddMode >= 1, True, False)
        Else
            If AddMode >= 1 And Len(Trim(squoteno.Text)) > 0 And corrcode.ReadOnly = True Then
                h_corrcode.Enabled = False
                sperdesc.Enabled = False
            End If
        End If

        ' Cartage, remarks, grid lines, the line add and delete buttons and the invoice discounts
        ' all follow the same rule: editable only when AddMode >= 1.
        cartamnt.ReadOnly = IIf(AddMode < 1, True, False)

        ' The location, item, stock and packing detail controls are visible only while editing, so
        ' browsing shows just the header and lines.
        txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        locacode.Visible = IIf(AddMode >= 1, True, False)

        itemdesc.Visible = IIf(AddMode >= 1, True, False)
        itemcode.Visible = IIf(AddMode >= 1, True, False)

        GridStock.Visible = IIf(AddMode >= 1, True, False)
        txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        stockqty.Visible = IIf(AddMode >= 1, True, False)

        remarks.ReadOnly = IIf(AddMode < 1, True, False)

        txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        locacode.Visible = IIf(AddMode >= 1, True, False)

        itemdesc.Visible = IIf(AddMode >= 1, True, False)
        itemcode.Visible = IIf(AddMode >= 1, True, False)

        txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        stockqty.Visible = IIf(AddMode >= 1, True, False)

        txtpkngunit.Visible = IIf(AddMode >= 1, True, False)
        txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        txtwtpunit.Visible = IIf(AddMode >= 1, True, False)

        pkngunit.Visible = IIf(AddMode >= 1, True, False)
        packsize.Visible = IIf(AddMode >= 1, True, False)

        txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        locacode.Visible = IIf(AddMode >= 1, True, False)

        itemdesc.Visible = IIf(AddMode >= 1, True, False)
        itemcode.Visible = IIf(AddMode >= 1, True, False)


        GridStock.Visible = IIf(AddMode >= 1, True, False)
        txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        stockqty.Visible = IIf(AddMode >= 1, True, False)

        remarks.ReadOnly = IIf(AddMode < 1, True, False)

        txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        locacode.Visible = IIf(AddMode >= 1, True, False)

        itemdesc.Visible = IIf(AddMode >= 1, True, False)
        itemcode.Visible = IIf(AddMode >= 1, True, False)


        txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        stockqty.Visible = IIf(AddMode >= 1, True, False)

        txtpkngunit.Visible = IIf(AddMode >= 1, True, False)
        txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        txtwtpunit.Visible = IIf(AddMode >= 1, True, False)

        pkngunit.Visible = IIf(AddMode >= 1, True, False)
        packsize.Visible = IIf(AddMode >= 1, True, False)
        wtpunit.Visible = IIf(AddMode >= 1, True, False)

        txtunitlength.Visible = IIf(AddMode >= 1, True, False)
        txtunitwidth.Visible = IIf(AddMode >= 1, True, False)

        txtunitlength.Visible = IIf(AddMode >= 1, True, False)
        txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        txtwtpunit.Visible = IIf(AddMode >= 1, True, False)
        txtpkngunit.Visible = IIf(AddMode >= 1, True, False)

        txtunitlength.Visible = IIf(AddMode >= 1, True, False)
        txtunitwidth.Visible = IIf(AddMode >= 1, True, False)
        txtunitlength.Visible = IIf(AddMode >= 1, True, False)
        txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        txtwtpunit.Visible = IIf(AddMode >= 1, True, False)
        txtpkngunit.Visible = IIf(AddMode >= 1, True, False)

        unitlength.Visible = IIf(AddMode >= 1, True, False)
        unitwidth.Visible = IIf(AddMode >= 1, True, False)

        unitlength.Visible = IIf(AddMode >= 1, True, False)
        packsize.Visible = IIf(AddMode >= 1, True, False)
        wtpunit.Visible = IIf(AddMode >= 1, True, False)
        pkngunit.Visible = IIf(AddMode >= 1, True, False)

        DataGridView1.ReadOnly = IIf(AddMode < 1, True, False)
        BAdd1.Enabled = IIf(AddMode >= 1, True, False)
        BDel1.Enabled = IIf(AddMode >= 1, True, False)

        invdisca.ReadOnly = IIf(AddMode < 1, True, False)
        invdiscp.ReadOnly = IIf(AddMode < 1, True, False)

        ' Errors are ignored while the current grid row is copied into the item boxes. With no
        ' current row, the copy fails silently and ShowStock still runs with whatever the boxes
        ' hold.
        On Error Resume Next

        If AddMode >= 1 Then
            locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value()
            itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value()
            itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value()
            ShowStock()
        End If

        ' Normal error handling is restored before the toolbar refresh, so failures there are
        ' reported.
        On Error GoTo 0
        ButtRefr()
        ' In browse mode focus is left where it is. In add mode focus moves to the enabled date
        ' picker.
        If AddMode = VariantType.Empty Then Exit Sub
        If vochdate.Enabled = True Then vochdate.Focus()
    End Sub

    ''' <summary>
    ''' Starts from everything disabled except Exit, then enables buttons by mode. Browse mode
    ''' offers New, Edit, Delete, print, Prev and Next. Add or edit mode offers only Save and
    ''' Revert, so navigation is blocked while a record is open.
    ''' </summary>
    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False

        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True

        cmdPrintDC.Enabled = False

        cmdInvcs.Enabled = False

        cmdPrev.Enabled = False
        cmdNext.Enabled = False


        If AddMode = VariantType.Empty Then
            cmdNew.Enabled = AlowAdd
            ' Edit and delete need permission, a loaded record (CurRec > 0), a voucher that is not
            ' cancelled and no existing returns against it.
            cmdEdt.Enabled = AlowEdt And CurRec > 0 And Not isCancel.Visible And Not ReturnsExist.Visible
            cmdDel.Enabled = AlowDel And CurRec > 0 And Not isCancel.Visible And Not ReturnsExist.Visible

            ' Users of type "S" or "A" get Edit and Delete even without a loaded record, or when
            ' the voucher is cancelled or has returns.
            If sUserType = "S" Or sUserType = "A" Then
                cmdEdt.Enabled = True
                cmdDel.Enabled = True
            End If

            ' Both print buttons share one rule: permission, a loaded record and not cancelled.
            ' Returns do not block printing.
            cmdInvcs.Enabled = AlowPrnt And CurRec > 0 And Not isCancel.Visible
            cmdPrintDC.Enabled = cmdInvcs.Enabled

            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True

            cmdPrev.Enabled = True
            cmdNext.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only from browse mode. It sets add mode with no saved record (AddMode 1, CurRec 0), the
    ''' combination RefrForm treats as a new voucher, then calls InitReco.
    ''' </summary>
    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
            CurRec = VariantType.Empty
            InitReco()
        End If
    End Sub

    ''' <summary>
    ''' Moves from browse to edit mode while keeping CurRec, so RefrForm keeps typed values and
    ''' ActiForm unlocks the controls. If already in add or edit mode, it only reapplies the control
    ''' state.
    ''' </summary>
    Private Sub cmdEdt_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdt.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
        End If
        ActiForm()
    End Sub

    ''' <summary>
    ''' Cancels the shown voucher after confirmation. It runs a fixed chain of updates, each only if
    ''' every earlier statement returned an empty error string. On full success the form returns to
    ''' browse mode with no record. On the first failure the remaining statements are skipped and
    ''' the error is shown.
    ''' </summary>
    Private Sub cmdDel_Click(sender As System.Object, e As System.EventArgs) Handles cmdDel.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            Dim vochdate1 As Date
            Dim ansno As Object

            vochdate1 = vochdate.Value
            ' While misErrors stays above zero, as it does after a failed cancellation below, the
            ' click returns before asking.
            If misErrors > 0 Then Exit Sub

            ansno = MsgBox("Are You Sure, Cancel this document ?", MsgBoxStyle.YesNo, "Question")
            If ansno = MsgBoxResult.Yes Then
                misErrors = VariantType.Empty
                mErrMessage = ""

                ' Line-level rows in ictran are flagged first. gltran, the glmast header (with
                ' cancelling user and a minute-precision timestamp) and ictrancons follow in that
                ' order.
                mQuery = "Update ictran" + sYearTag + " set "

                mQuery += "iscancel=1 "

                mQuery += "Where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                If Len(Trim(mErrMessage)) <= 0 Then
                    'gltran123
                    mQuery = "Update gltran" + sYearTag + " set "

                    mQuery += "iscancel=1 "

                    mQuery += "Where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                End If

                If Len(Trim(mErrMessage)) <= 0 Then
                    'glmast123
                    mQuery = "Update glmast" + sYearTag + " set "

                    mQuery += "iscancel=1,"
                    mQuery += "cancuser='" + sUserId + "',"
                    mQuery += "cancdate='" + Format(Now, "yyyy/MM/dd HH:mm") + "' "

                    mQuery += "Where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                End If

                If Len(Trim(mErrMessage)) <= 0 Then
                    'ictrancons
                    mQuery = "Update ictrancons" + sYearTag + " set "

                    mQuery += "iscancel=1 "

                    mQuery += "Where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If

                If Len(Trim(mErrMessage)) <= 0 Then
                    ' The voucher's icitemstock rows are deleted and then rebuilt from its ictran
                    ' rows, so the stock table holds exactly one row per ictran line.
                    mQuery = "delete from icitemstock Where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If

                If Len(Trim(mErrMessage)) <= 0 Then
                    'insert into icitemstock 
                    mQuery = "insert into icitemstock(brancode,vochtype,vochno,locacode,itemcode,stockqty,iscancel) "

                    ' Stock quantity is the line quantity times its debit/credit sign. For
                    ' example, qty 5 with drcrsign -1 gives stockqty -5. The new rows take the
                    ' lines' iscancel, just set to 1.
                    mQuery += "select brancode,vochtype,vochno,locacode,itemcode,qty*drcrsign,iscancel from ictran" + sYearTag + " Where vochtype='" + MySqlHelper.EscapeString(vochtype.Text) + "' and vochno='" + MySqlHelper.EscapeString(vochno.Text) + "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If

                ' Called whether or not the SQL chain succeeded, so the voucher's link through
                ' ADGLLink is removed even when cancellation fails partway.
                ADGLLink.RemoveGLLink(brancode.Text, vochtype.Text, vochno.Text)

                ' On failure the form stays on the voucher in browse mode, with the error shown in
                ' the status bar and a message box.
                If Len(Trim(mErrMessage)) > 0 Then
                    misErrors += 1
                    txtMessage.Text = mErrMessage
                    MsgBox("Cancellation Failed ...... " + Trim(mErrMessage))
                    Exit Sub
                Else
                    MsgBox("Document Cancelled Seccessfully!")
                    vochno.Text = ""
                    AddMode = VariantType.Empty
                    CurRec = VariantType.Empty
                    InitReco()
                End If
            End If
        End If
    End Sub


End Class
