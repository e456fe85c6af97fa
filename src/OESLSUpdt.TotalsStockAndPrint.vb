' Keeps an invoice form's header totals in step with its line grid, looks up stock and item
' details, and prints or exports a saved voucher. RefrTotal sums the grid's amount and discount
' columns into the header boxes, applies the invoice discount, and spreads it back over every row.
' It reruns when a user deletes a row, and from cartamnt_TextChanged_1 when AddMode is at least 1.
' RefrPrnt reads the voucher named by the branch, type and number boxes from the year-suffixed
' tables, then exports it or shows a Crystal report whose totals come from the on-screen boxes
' RefrTotal fills. ShowStock and GetStock both take stock as the signed quantity sum over
' uncancelled stock transactions.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography

Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by RefrTotal to the number of grid rows it walked.
    ''' </summary>
    Dim mtranno As Integer

    ''' <summary>
    ''' Holds the rows RefrPrnt last fetched; the report's data source is set from it.
    ''' </summary>
    Dim dtTable As DataTable

    ''' <summary>
    ''' Net after line discounts and invoice discount, before cartamnt is added into nnetamnt.
    ''' </summary>
    Friend WithEvents tnetamnt As System.Windows.Forms.TextBox

    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Under On Error Resume Next, any failing statement is skipped and the rest still runs, so a
    ''' bad cell leaves a partial total rather than stopping the form. Val turns blank or
    ''' non-numeric cells into 0.
    ''' </summary>
    Private Sub RefrTotal()
        On Error Resume Next

        Dim i As Integer
        Dim j As Integer
        Dim CalcDisc As Double
        Dim CalcDisc1 As Double
        Dim GdAmnt As Double
        Dim GdAmntDisc As Double

        Dim SchmDisc As Double

        Dim k As Integer
        Dim NetAmt As Double
        Dim DAmnt As Double

        tamount.Text = 0
        tdiscamnt.Text = 0
        tnetamnt.Text = 0
        nnetamnt.Text = 0

        mtranno = 0

        For i = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1

            tamount.Text = Val(tamount.Text) + Val(DataGridView1.Rows(i).Cells("amount").Value)
            tdiscamnt.Text = Val(tdiscamnt.Text) + Val(DataGridView1.Rows(i).Cells("discamnt").Value)

        Next i

        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text)

        ' The invoice discount amount is recalculated only when a percentage is given. With a zero
        ' percentage, whatever invdisca already holds is kept and still subtracted below. For
        ' example, net 1350 at 10% gives round(1350 × 0.1) = 135, if calcDiv(10,100) yields 0.1.
        If Not (Val(invdiscp.Text) = 0) Then
            GdAmnt = Val(tamount.Text) - Val(tdiscamnt.Text)

            CalcDisc = 0

            ' Math.Round with no mode rounds halves to even, so 12.5 becomes 12.
            CalcDisc = Math.Round(GdAmnt * calcDiv(Val(invdiscp.Text), 100), 0)

            invdisca.Text = CalcDisc

        End If

        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) - Val(invdisca.Text)

        ' The percentage is derived back from the amount so that a typed invdisca and a typed
        ' invdiscp both end up as a per-row rate. Each row is rounded on its own, so row shares
        ' need not add to the header. For example, two rows of net 333 at 10% give 33 each, 66 in
        ' all, against a header of 67.
        If Not (Val(invdisca.Text) = 0) Then
            CalcDisc1 = calcDiv(Val(invdisca.Text), Val(tamount.Text) - Val(tdiscamnt.Text)) * 100

            For j = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(j).Cells("invdiscp").Value = CalcDisc1

                GdAmnt = Val(DataGridView1.Rows(j).Cells("amount").Value) - Val(DataGridView1.Rows(j).Cells("discamnt").Value)

                GdAmntDisc = 0

                GdAmntDisc = Math.Round(GdAmnt * calcDiv(CalcDisc1, 100), 0)

                DataGridView1.Rows(j).Cells("invdisca").Value = GdAmntDisc

            Next j
        Else

            ' With no invoice discount, every row's invoice discount percentage and amount are
            ' reset to 0, so shares left from an earlier total do not remain.
            SchmDisc = 0

            For k = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(k).Cells("invdiscp").Value = SchmDisc

                NetAmt = Val(DataGridView1.Rows(k).Cells("amount").Value) - Val(DataGridView1.Rows(k).Cells("discamnt").Value)

                DAmnt = 0
                DataGridView1.Rows(k).Cells("invdisca").Value = DAmnt

            Next k
        End If

        ' The grand total is the discounted net plus whatever is in cartamnt.
        nnetamnt.Text = Val(tnetamnt.Text) + Val(cartamnt.Text)

        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Any destout other than 1 is treated as an export. The report reads its header and lines from
    ''' the database, but its totals come from the form boxes.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)
        Dim sSqlString As String = ""

        Dim frmPrnt As ShowReport


        Me.Cursor = Cursors.AppStarting

        ' Company details are embedded as quoted literals, with single quotes doubled, so each
        ' returned line row carries them for the report header.
        sSqlString = "select '" & Replace(sCompName, "'", "''") & "' as distname,"
        sSqlString = sSqlString & "'" & Replace(sCompaddr, "'", "''") & "' as distaddr,'" & Replace(sComptelno, "'", "''") & "' as disttel,"
        sSqlString = sSqlString & "'" & Replace(sCompUrl, "'", "''") & "' as url,'" & Replace(sCompemailid, "'", "''") & "' as emailid,"
        sSqlString = sSqlString & "'" & Replace(sCompgstno, "'", "''") & "' as sregno,'" & Replace(sCompntnno, "'", "''") & "' as ntnno,"
        sSqlString = sSqlString & "a.vochtype,a.vochno,a.vochdate,a.refno,a.refdate,a.remarks,"
        sSqlString = sSqlString & "a.prtyname as PrtyName,"
        sSqlString = sSqlString & "a.address as PrtyAddr,a.telno as PrtyTel,c.strno as PrtyGST,"
        sSqlString = sSqlString & "a.corrcode as PrtyCode,c.acctdesc as PrtyDesc,"

        sSqlString = sSqlString & "a.footer1,a.footer2,a.footer3,a.footer4,a.footer5,"

        sSqlString = sSqlString & "a.spercode,e.acctdesc as spername,a.cartamnt,a.invdiscp,a.invdisca,"

        sSqlString = sSqlString & "b.tranno,b.locacode,b.itemcode,d.itemdesc,d.packsize,b.baseunit,b.pkngunit,"
        sSqlString = sSqlString & "g.branddesc as itembrand,"
        sSqlString = sSqlString & "b.qty,b.qtyc,b.qtyp,b.rate,b.amount,"
        sSqlString = sSqlString & "b.discpct,b.discamnt,"
        sSqlString = sSqlString & "b.staxpct,b.staxamnt,b.netamnt,b.commpct,b.commamnt,isnull(b.qtydsp,0) as qtydsp,"

        sSqlString = sSqlString & "a.collmode,a.cheqno,a.cheqdate,a.cheqbank,a.collamnt as collamnt,"
        sSqlString = sSqlString & "isnull(a.collcash,0) as collcash,a.collcheq as collcheq,"
        sSqlString = sSqlString & "a.adjcode,isnull(a.adjamnt,0) as adjamnt,1 as seqno,'Sales Invoice' as invtype,"
        sSqlString = sSqlString & "a.squoteno,a.sorderno,a.smsno,a.emailid,a.projcode,a.projdesc,"
        sSqlString = sSqlString & "a.commcode2,a.commdesc2,a.commamnt2,a.commremarks2,"
        sSqlString = sSqlString & "a.plumbcode,a.plumbdesc,a.plumbchgs,"
        sSqlString = sSqlString & "a.cardcode,a.carddesc,a.cardchgs,"
        sSqlString = sSqlString & "a.cardcd,isnull(a.collcard,0) as collcard,a.cardno,a.cardbank "

        ' Table names take the sYearTag suffix, except icitembrands. The left joins keep a header
        ' row even when it has no lines or an unknown account or item.
        sSqlString = sSqlString & "from (((((glmast" & sYearTag & " a "
        sSqlString = sSqlString & "left join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        sSqlString = sSqlString & "left join glaccts" & sYearTag & " c on c.brancode=a.brancode and c.acctcode=a.corrcode) "
        sSqlString = sSqlString & "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        sSqlString = sSqlString & "left join glaccts" & sYearTag & " e on e.brancode=a.brancode and e.acctcode=a.spercode) "
        sSqlString = sSqlString & "left join icitembrands g on g.brandcode=d.brandcode) "
        ' Cancelled headers and cancelled lines are both left out. A null line iscancel counts as
        ' 0.
        sSqlString = sSqlString & "where (a.iscancel is null or a.iscancel<=0) and isnull(b.iscancel,0)<=0 and " & _
                        "a.brancode=" & Val(brancode.Text) & " "
        sSqlString = sSqlString & "and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
        sSqlString = sSqlString & "and a.vochno='" & Replace(vochno.Text, "'", "''") & "' "

        dtTable = getdata(dsnCompType, dsnCompStr, sSqlString)

        ' An empty result, for example from an unsaved voucher number, stops here before any
        ' export or report is made.
        If dtTable.Rows.Count <= 0 Then
            ' Bring message to Show Something is Wrong
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If

        Me.Cursor = Cursors.Default

        ' Any destination but the viewer (1) writes the invoice table to an .xls file the user
        ' chooses.
        If destout <> 1 Then
            Using dialog As New SaveFileDialog With {.Filter = "Excel files (*.xls)|*.xls", .FileName = Trim(vochno.Text) & ".xls"}
                ' If the dialog is cancelled, nothing is written, and the method still exits
                ' without showing the report.
                If dialog.ShowDialog() = DialogResult.OK Then IO.File.WriteAllText(dialog.FileName, ConvertToHtmlFile_with_Images())
            End Using
            Exit Sub
        End If

        Dim rptdoc As OEPrntSLS

        rptdoc = New OEPrntSLS

        rptdoc.SetDataSource(dtTable)

        ' Parameters are set by index, so their order must match the order in the OEPrntSLS report
        ' definition.
        rptdoc.SetParameterValue(0, scompnameprint)
        rptdoc.SetParameterValue(1, Val(tamount.Text))
        rptdoc.SetParameterValue(2, Val(tdiscamnt.Text))
        rptdoc.SetParameterValue(3, Val(invdiscp.Text))
        rptdoc.SetParameterValue(4, Val(invdisca.Text))
        rptdoc.SetParameterValue(5, Val(tnetamnt.Text))
        rptdoc.SetParameterValue(6, Val(cartamnt.Text))
        rptdoc.SetParameterValue(7, Val(nnetamnt.Text))

        frmPrnt = New ShowReport

        With frmPrnt
            .CrystalReportViewer1.ReportSource = rptdoc
            ' The viewer is modal. The form and report are disposed only after the user closes it.
            .ShowDialog()
            .Dispose()
        End With
        rptdoc.Dispose()

    End Sub

    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInvcs.Click
        ' Destination 1 selects the on-screen report viewer rather than the file export.
        RefrPrnt(1)
    End Sub

    Private Sub cartamnt_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Outside add mode, changing the cartage box does not touch the totals.
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub sperdesc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sperdesc.SelectedIndexChanged
        If AddMode < 1 Then Exit Sub
        ' The salesperson code box follows the chosen description only when AddMode is at least 1.
        spercode.Text = sperdesc.SelectedValue
    End Sub


    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Stock is the sum of abs(qty) × drcrsign over uncancelled stock transactions for one item and
    ''' location. The result is 0 when no rows match, because SUM then returns null.
    ''' </summary>
    Private Function GetStock(ByVal mitemcode As Decimal, ByVal mlocacode As Decimal) As Double
        Dim mdatatable As DataTable
        Dim k As Integer

        GetStock = 0

        mQuery = "select sum(abs(isnull(a.qty,0))*isnull(a.drcrsign,0)) as costqty "
        mQuery = mQuery & "from ictran" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and " & _
                          "a.itemcode=" & mitemcode & " "
        mQuery = mQuery & "and a.locacode=" & mlocacode & " "

        mdatatable = getdata(dsnCompType, dsnCompStr, mQuery)
        ' The aggregate has no GROUP BY and returns one row, so the loop reads at most one value.
        For k = 0 To mdatatable.Rows.Count - 1
            If IsDBNull(mdatatable.Rows(k).Item("costqty")) Then
            Else
                GetStock = Val(mdatatable.Rows(k).Item("costqty"))
            End If
        Next k

    End Function

    ''' <summary>
    ''' Fills GridStock with per-branch, per-location stock for the item in itemcode, and copies the
    ''' matching branch and location figure into stockqty. It then loads the item's pack and
    ''' dimension fields from the item master.
    ''' </summary>
    Private Sub ShowStock()
        Dim k As Integer
        Dim i As Integer
        Dim mdatatable1 As DataTable
        Dim mdatatable2 As DataTable

        k = 0

        mQuery = "select a.brancode,a.locacode,b.LocaDesc as StoreName,sum(abs(isnull(a.qty,0))*isnull(a.drcrsign,0)) as Stock "
        mQuery = mQuery & "from (ictran" & sYearTag & " a " & _
                          "left join icloca b on b.locacode=a.locacode) "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and " & _
                          "a.itemcode=" & Val(itemcode.Text) & " "
        ' When a saved record is shown, its own voucher is excluded so its lines are not counted
        ' in the stock figure.
        If CurRec > 0 Then
            mQuery = mQuery & "and not (a.brancode=" & _
                          Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & _
                          Replace(vochno.Text, "'", "''") & "') "
        End If
        mQuery = mQuery & "group by a.brancode,a.locacode,b.locadesc order by a.brancode,a.locacode "

        mdatatable1 = getdata(dsnCompType, dsnCompStr, mQuery)

        GridStock.DataSource = mdatatable1
        GridStock.Refresh()

        With GridStock
            .Columns("brancode").Visible = False
            .Columns("locacode").Visible = False

            .Columns("StoreName").Width = 150
            .Columns("Stock").Width = 100
        End With

        ' stockqty stays 0 if no row matches the form's current branch and location, or if that
        ' row's stock is null.
        stockqty.Text = 0
        For i = 0 To mdatatable1.Rows.Count - 1
            If (mdatatable1.Rows(i).Item("brancode") = brancode.Text) And _
               (mdatatable1.Rows(i).Item("locacode") = locacode.Text) Then
                If IsDBNull(mdatatable1.Rows(i).Item("Stock")) Then
                Else
                    stockqty.Text = Val(mdatatable1.Rows(i).Item("Stock"))
                End If
            End If
        Next i

        mQuery = "Select a.* "
        mQuery = mQuery & "from icitems" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
        mQuery = mQuery & "and a.itemcode=" & Val(itemcode.Text) & " "

        mdatatable2 = getdata(dsnCompType, dsnCompStr, mQuery)

        ' If the item is missing, cancelled or inactive, the detail boxes keep their previous
        ' values.
        If mdatatable2.Rows.Count <= 0 Then
            Exit Sub
        End If

        If IsDBNull(mdatatable2.Rows(0).Item("itemcode")) Then
            Exit Sub
        End If


        ' Each detail box is overwritten only when its column is non-null, so a null column leaves
        ' the old value on screen.
        If IsDBNull(mdatatable2.Rows(0).Item("packsize")) Then
        Else
            packsize.Text = Val(mdatatable2.Rows(0).Item("packsize"))
        End If

        If IsDBNull(mdatatable2.Rows(0).Item("wtpunit")) Then
        Else
            wtpunit.Text = Val(mdatatable2.Rows(0).Item("wtpunit"))
        End If

        ' Only the packing unit read is shielded from errors. An error on it skips the assignment
        ' instead of stopping the method.
        On Error Resume Next
        If IsDBNull(mdatatable2.Rows(0).Item("pkngunit")) Then
        Else
            pkngunit.Text = Trim(mdatatable2.Rows(0).Item("pkngunit"))
        End If
        On Error GoTo 0

        If IsDBNull(mdatatable2.Rows(0).Item("unitwt")) Then
        Else
            unitwt.Text = Val(mdatatable2.Rows(0).Item("unitwt"))
        End If

        If IsDBNull(mdatatable2.Rows(0).Item("unitwidth")) Then
        Else
            unitwidth.Text = Val(mdatatable2.Rows(0).Item("unitwidth"))
        End If

        If IsDBNull(mdatatable2.Rows(0).Item("unitlength")) Then
        Else
            unitlength.Text = Val(mdatatable2.Rows(0).Item("unitlength"))
        End If

    End Sub

    Private Sub cmdSwBranch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSwBranch.Click
        Dim mbrancode As String

        ' The branch can be switched only when AddMode is not above 0. A blank pick from HelpShow
        ' leaves the branch unchanged and skips InitReco.
        If AddMode > 0 Then

        Else
            mbrancode = ""
            mbrancode = HelpShow("brancode", Me.Name, brancode.Text, "brancode", "")
            If Len(Trim(mbrancode)) > 0 Then
                brancode.Text = mbrancode
                InitReco()

            End If
        End If

    End Sub


    Private Sub cmdext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub cmdprnt2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
