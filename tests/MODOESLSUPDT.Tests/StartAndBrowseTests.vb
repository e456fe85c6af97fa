''' <summary>The program's start, browsing and stock.</summary>
Public Class StartAndBrowseTests
    Inherits FormTestBase

    <Fact>
    Public Sub StartOpensFormAndNextLoadsFirstInvoiceWithLines()
        ' These are set by the timer handler; their starting values fail the asserts if the
        ' handler never runs.
        Dim shownNo As String = Nothing, shownLines As Integer = -1
        ' ERPModule.Main runs the message loop and returns only once the form closes, so the
        ' checks run from a WinForms timer tick inside that loop. The handler stops the timer
        ' first so it runs once, and closing the form lets Main return.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   ' Single fails unless exactly one OESLSUpdt form is open.
                                   Dim f As OESLSUpdt = Application.OpenForms.OfType(Of OESLSUpdt).Single()
                                   f.cmdNext.PerformClick()
                                   shownNo = f.vochno.Text
                                   shownLines = f.DataGridView1.Rows.Count
                                   f.Close()
                               End Sub
        timer.Start()
        ERPModule.Main()
        Assert.Equal("26110001", shownNo)
        Assert.Equal(2, shownLines)
    End Sub
End Class

Public Class BrowseTests
    Inherits FormTestBase

    <Fact>
    Public Sub NextAndPreviousWalkTheBranchInvoices()
        OpenForm()
        ' The first Next on a fresh form loads the branch's first invoice with its header, party
        ' details and lines.
        Form.cmdNext.PerformClick()
        Assert.Equal("26110001", Form.vochno.Text)
        Assert.Equal("C001", Form.corrcode.Text)
        Assert.Equal("Ali Builders", Form.prtyname.Text)
        Assert.Equal("5 Mall Road, Lahore", Form.address.Text)
        Assert.Equal("0300-1111111", Form.telno.Text)
        Assert.Equal(New Date(2026, 11, 5), Form.vochdate.Value.Date)
        Assert.Equal({"1", "2"}, Form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("tranno").Value)).ToArray())
        Assert.Equal({"1001", "1002"}, Form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("itemcode").Value)).ToArray())
        Assert.Equal(34760, Val(Form.tamount.Text))
        Assert.Equal(35260, Val(Form.nnetamnt.Text))
        Assert.False(Form.isCancel.Visible)
        Assert.True(Form.cmdEdt.Enabled)

        ' 26110002 is cancelled, so its label shows and Edit and Delete are off.
        Form.cmdNext.PerformClick()
        Assert.Equal("26110002", Form.vochno.Text)
        Assert.True(Form.isCancel.Visible)
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)

        ' 26110003 has returns, which also locks Edit and Delete for this user.
        Form.cmdNext.PerformClick()
        Assert.Equal("26110003", Form.vochno.Text)
        Assert.True(Form.ReturnsExist.Visible)
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)

        ' Next on the last invoice stays there, and Prev steps back one.
        Form.cmdNext.PerformClick()
        Assert.Equal("26110003", Form.vochno.Text)
        Form.cmdPrev.PerformClick()
        Assert.Equal("26110002", Form.vochno.Text)
    End Sub

    <Fact>
    Public Sub TypeAUserMayEditAnInvoiceWithReturns()
        ' A type "A" user may edit or delete an invoice even though it has returns.
        OpenForm("ADMIN", "A")
        BrowseTo("26110003")
        Assert.True(Form.ReturnsExist.Visible)
        Assert.True(Form.cmdEdt.Enabled)
        Assert.True(Form.cmdDel.Enabled)
    End Sub

    <Fact>
    Public Sub StockShownIsReceiptsLessSalesWithoutThisInvoice()
        OpenForm()
        BrowseTo("26110001")
        Form.cmdEdt.PerformClick()
        Form.DataGridView1.CurrentCell = Form.DataGridView1.Rows(0).Cells("qty")
        ' Clicking the grid on the qty cell fills GridStock with the line's item across stores,
        ' and stockqty shows the figure for the line's own store 1.
        Raise(Form.DataGridView1, "OnClick", EventArgs.Empty)
        Dim stock As DataTable = Form.GridStock.DataSource
        ' Item 1001: store 1 received 500 and 26110003 sold 10 (26110001's own 20 left out);
        ' store 2 received 200; branch 2's store 3 received 100 and sold 10.
        Assert.Equal({"1:490", "2:200", "3:90"}, stock.Rows.Cast(Of DataRow).Select(Function(r) r("locacode") & ":" & Val(r("Stock"))).ToArray())
        Assert.Equal(490, Val(Form.stockqty.Text))
    End Sub
End Class
