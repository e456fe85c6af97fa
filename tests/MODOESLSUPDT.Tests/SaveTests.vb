''' <summary>Save, numbering, ledger posting, undo and cancel.</summary>
Public Class SaveTests
    Inherits FormTestBase

    ''' <summary>New, a customer and one line typed into the grid, as a user enters them.</summary>
    Private Sub EnterNewInvoice(ByVal customer As String, ByVal qty As String, Optional ByVal onDate As Date = Nothing)
        Form.cmdNew.PerformClick()
        ' An onDate of Nothing is Date's default value, meaning the date New sets is kept.
        If onDate <> Nothing Then Form.vochdate.Value = onDate
        Form.corrcode.Text = customer
        ' Raising LostFocus validates the customer and fills its details, as if the user had left
        ' the box.
        Raise(Form.corrcode, "OnLostFocus", EventArgs.Empty)
        Form.BAdd1.PerformClick()
        TypeCell(0, "locacode", "1")
        TypeCell(0, "itemcode", "1001")
        TypeCell(0, "qty", qty)
    End Sub

    Private Function Saved() As List(Of String)
        ' One OK answer is queued so a refusal message can be closed. An empty list means the save
        ' showed no message at all.
        Using answers As New ModalAnswers(Reply(DialogResult.OK))
            Form.cmdSav.PerformClick()
            Return answers.Texts
        End Using
    End Function

    <Fact>
    Public Sub NewInvoiceSavesWithNextNumberLinesBatchesAndPostings()
        OpenForm()
        EnterNewInvoice("C001", "280")
        Assert.Empty(Saved())

        ' The expected number is today's year and month followed by 0001.
        Dim no As String = Format(Today, "yyMM") & "0001"
        Assert.Equal(no, Form.vochno.Text)
        Assert.False(Form.cmdSav.Enabled)
        ' The sales amount is 280 × 1450 = 406000.
        Assert.Equal(406000D, CDbl(Scalar("select salesamnt from glmast where brancode=1 and vochtype='SLS' and vochno='" & no & "'")))
        Dim line As DataRow = QueryTable("select tranno,locacode,itemcode,qty,qtyc,qtyp,rate,netamnt,drcrsign from ictran where vochno='" & no & "' and vochtype='SLS'").Rows(0)
        ' The split is 280 / 1.44 = 194.44 boxes. The 194 whole boxes make 279.36, and the 0.64
        ' left is 3.56 pieces of 0.18, kept as 4. The line's drcrsign of -1 matches the negative
        ' batch quantities.
        Assert.Equal({1, 1, 1001, 280, 194, 4, 1450, 406000, -1}, line.ItemArray.Select(Function(v) CDbl(v)).ToArray())
        ' Oldest batch first: B2610-01 has 270 left, B2610-02 gives the other 10.
        Assert.Equal({"B2610-01:-270", "B2610-02:-10"}, QueryTable("select batchid,batchqty from ictrancons where vochtype='SLS' and vochno='" & no & "' order by batchid").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & CDbl(r(1))).ToArray())
        ' The ledger debits customer C001 and credits 4001, each with 406000.
        Assert.Equal({"C001:406000:0", "4001:0:406000"}, QueryTable("select acctcode,dramount,cramount from gltran where vochtype='SLS' and vochno='" & no & "' order by tranno").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & CDbl(r(1)) & ":" & CDbl(r(2))).ToArray())
    End Sub

    <Theory>
    <InlineData("amount", "Amount not exist, Document cannot be Saved!")>
    <InlineData("lines", "Amount not exist, Document cannot be Saved!")>
    <InlineData("customer", "Invalid Party Code, Document cannot be Saved!")>
    <InlineData("stock", "Insufficient Stock for Some Items, Document cannot be Saved!")>
    <InlineData("posted", "Cannot enter transactions in Posted Period")>
    Public Sub EachCheckRefusesWithItsMessageAndSavesNothing(ByVal fault As String, ByVal message As String)
        OpenForm()
        ' Each case builds one faulty invoice: zero qty, no lines, a blank customer, or 471 of
        ' item 1001. Store 1 has only 500 − 10 − 20 = 470 of that item left to sell. The last case
        ' uses a January 2025 date.
        Select Case fault
            Case "amount" : EnterNewInvoice("C001", "0")
            Case "lines" : Form.cmdNew.PerformClick() : Form.corrcode.Text = "C001"
            Case "customer" : EnterNewInvoice("", "5")
            Case "stock" : EnterNewInvoice("C001", "471")
            Case "posted" : EnterNewInvoice("C001", "5", New Date(2025, 1, 15))
        End Select
        ' Exactly one message appears, the four seeded SLS vouchers stay four, and Save stays
        ' enabled for a correction.
        Assert.Equal({message}, Saved())
        Assert.Equal(4L, Scalar("select count(*) from glmast where vochtype='SLS'"))
        Assert.True(Form.cmdSav.Enabled)
        If fault = "stock" Then Assert.Equal(Drawing.Color.Pink, Form.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
    End Sub

    <Fact>
    Public Sub TypeSUserSavesPastTheStockCheck()
        ' A type "S" user saves 471 units past the stock check that refuses them above.
        OpenForm("ADMIN", "S")
        EnterNewInvoice("C001", "471")
        Assert.Empty(Saved())
        Assert.Equal(471D, CDbl(Scalar("select qty from ictran where vochtype='SLS' and vochno='" & Form.vochno.Text & "'")))
    End Sub

    <Fact>
    Public Sub EditThenSaveReplacesLinesBatchesAndPostings()
        OpenForm()
        BrowseTo("26110001")
        Form.cmdEdt.PerformClick()
        ' Re-saving an unchanged edit must replace the rows, not add to them. There are still two
        ' lines numbered 1 and 2, batches summing to −44 (20 + 24), and two ledger rows debiting
        ' 35260.
        Assert.Empty(Saved())
        Assert.Equal(2L, Scalar("select count(*) from ictran where vochtype='SLS' and vochno='26110001' and brancode=1"))
        Assert.Equal("1,2", Scalar("select group_concat(tranno order by tranno) from ictran where vochtype='SLS' and vochno='26110001' and brancode=1"))
        Assert.Equal(-44D, CDbl(Scalar("select sum(batchqty) from ictrancons where vochtype='SLS' and vochno='26110001' and brancode=1")))
        Assert.Equal(2L, Scalar("select count(*) from gltran where vochtype='SLS' and vochno='26110001' and brancode=1"))
        Assert.Equal(35260D, CDbl(Scalar("select sum(dramount) from gltran where vochtype='SLS' and vochno='26110001' and brancode=1")))
    End Sub

    <Fact>
    Public Sub WithAYearTagSaveEditSaveAndCancelKeepToTheTaggedTables()
        ' Each table gets a "y26" twin holding the same rows, so the tagged tables start out equal
        ' to the plain ones.
        For Each table As String In {"glmast", "gltran", "ictran", "ictrancons", "glaccts", "icitems", "icloca"}
            ExecParams("drop table if exists " & table & "y26; create table " & table & "y26 like " & table & "; insert into " & table & "y26 select * from " & table)
        Next
        ' sYearTag is shared global state, so the Finally block clears it and later tests go back
        ' to the plain tables.
        sYearTag = "y26"
        Try
            OpenForm()
            EnterNewInvoice("C001", "5")
            Assert.Empty(Saved())
            Dim voucher As String = " where vochtype='SLS' and brancode=1 and vochno='" & Form.vochno.Text & "'"
            ' With the tag set, the save writes only the y26 tables: nothing lands in glmast, and
            ' glmasty26 gets 5 × 1450 = 7250.
            Assert.Equal(0L, Scalar("select count(*) from glmast" & voucher))
            Assert.Equal(7250D, CDbl(Scalar("select salesamnt from glmasty26" & voucher)))
            Form.cmdEdt.PerformClick()
            Assert.Empty(Saved())
            Assert.Equal(-5D, CDbl(Scalar("select sum(batchqty) from ictranconsy26" & voucher)))
            Assert.Equal(0L, Scalar("select count(*) from ictrancons" & voucher))
            Using answers As New ModalAnswers(Reply(DialogResult.Yes), Reply(DialogResult.OK))
                ' Cancelling marks the y26 batch rows. icitemstock has no twin, and its rows for
                ' the voucher total −5.
                Form.cmdDel.PerformClick()
            End Using
            Assert.Equal(1, Scalar("select min(iscancel) from ictranconsy26" & voucher))
            Assert.Equal(-5D, CDbl(Scalar("select sum(stockqty) from icitemstock" & voucher)))
        Finally
            sYearTag = ""
        End Try
    End Sub

    <Fact>
    Public Sub UndoDropsTheEditing()
        OpenForm()
        BrowseTo("26110001")
        Form.cmdEdt.PerformClick()
        Form.remarks.Text = "changed"
        Form.BDel1.PerformClick()
        ' Undo after the edits restores the stored remarks and both lines, and ends editing.
        Form.cmdRev.PerformClick()
        Assert.Equal("First sample", Form.remarks.Text)
        Assert.Equal(2, Form.DataGridView1.Rows.Count)
        Assert.True(Form.cmdEdt.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteAfterYesCancelsTheVoucher()
        OpenForm()
        BrowseTo("26110001")
        ' Yes confirms the cancel, and OK closes the success message.
        Using answers As New ModalAnswers(Reply(DialogResult.Yes), Reply(DialogResult.OK))
            Form.cmdDel.PerformClick()
            Assert.Equal({"Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, answers.Texts)
        End Using
        Const voucher As String = " where vochtype='SLS' and vochno='26110001' and brancode=1"
        ' After cancelling, the glmast, ictran and ictrancons rows are kept but marked iscancel =
        ' 1, and the ledger rows are deleted. icitemstock keeps its −44, marked cancelled, and the
        ' form is cleared.
        Assert.Equal(1, Scalar("select min(iscancel) from glmast" & voucher))
        Assert.Equal(1, Scalar("select min(iscancel) from ictran" & voucher))
        Assert.Equal(1, Scalar("select min(iscancel) from ictrancons" & voucher))
        Assert.Equal(0L, Scalar("select count(*) from gltran" & voucher))
        Assert.Equal(-44D, CDbl(Scalar("select sum(stockqty) from icitemstock" & voucher)))
        Assert.Equal(1, Scalar("select min(iscancel) from icitemstock" & voucher))
        Assert.Equal("", Form.vochno.Text)
        Assert.Equal(0, Form.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub DeleteAfterNoChangesNothing()
        OpenForm()
        BrowseTo("26110001")
        ' Answering No leaves the voucher, its two ledger rows and the screen as they were.
        Using answers As New ModalAnswers(Reply(DialogResult.No))
            Form.cmdDel.PerformClick()
        End Using
        Assert.Equal(0, Scalar("select iscancel from glmast where vochtype='SLS' and vochno='26110001' and brancode=1"))
        Assert.Equal(2L, Scalar("select count(*) from gltran where vochtype='SLS' and vochno='26110001' and brancode=1"))
        Assert.Equal("26110001", Form.vochno.Text)
    End Sub

    <Fact>
    Public Sub OrdinaryUserWithoutTheRightGetsNoEditOrDelete()
        ' With edit and delete rights turned off for USER1, browsing disables Edit and Delete, but
        ' New stays available.
        ExecParams("update aduserrights set alowedt=0, alowdel=0 where userid=@p0", "USER1")
        OpenForm()
        BrowseTo("26110001")
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)
        Assert.True(Form.cmdNew.Enabled)
    End Sub
End Class
