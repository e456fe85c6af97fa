''' <summary>Printing and export, and Pick-Quote.</summary>
Public Class PrintTests
    Inherits FormTestBase

    ''' <summary>Opens a report with the button and returns what its viewer shows: rows and parameter values.</summary>
    Private Function Shown(ByVal button As ToolStripButton) As Tuple(Of DataTable, String())
        ' result stays Nothing unless a ShowReport dialog opens. The callback reads the viewer's
        ' "Rows" and "Parameters" grids, then closes the dialog with Cancel so PerformClick can
        ' return.
        Dim result As Tuple(Of DataTable, String()) = Nothing
        Using answers As New ModalAnswers(Sub(f)
                                              Dim viewer As Control = DirectCast(f, ShowReport).CrystalReportViewer1
                                              Dim params As DataTable = CType(viewer.Controls("Parameters"), DataGridView).DataSource
                                              result = Tuple.Create(CType(CType(viewer.Controls("Rows"), DataGridView).DataSource, DataTable), params.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Value"))).ToArray())
                                              f.DialogResult = DialogResult.Cancel
                                          End Sub)
            button.PerformClick()
        End Using
        Return result
    End Function

    <Fact>
    Public Sub PrintInvoiceShowsRowsCompanyAndTheEightTotals()
        OpenForm()
        BrowseTo("26110001")
        Dim report As Tuple(Of DataTable, String()) = Shown(Form.cmdInvcs)
        ' Rows come in line order, and the company name and item brand are carried on each row.
        Assert.Equal({"1001", "1002"}, report.Item1.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("itemcode"))).ToArray())
        Assert.Equal({"Sample Tiles Trading Co.", "Master Tiles"}, {CStr(report.Item1.Rows(0)("distname")), CStr(report.Item1.Rows(0)("itembrand"))})
        ' The parameters are the company name followed by totals matching the browsed invoice:
        ' 34760, zeros, 34760 again, 500, and 35260, which is 34760 + 500.
        Assert.Equal({"Sample Tiles Trading Co.", "34760", "0", "0", "0", "34760", "500", "35260"}, report.Item2)
    End Sub

    <Fact>
    Public Sub DeliveryChallanShowsTheChallanRows()
        OpenForm()
        BrowseTo("26110001")
        Dim report As Tuple(Of DataTable, String()) = Shown(Form.cmdPrintDC)
        ' Each challan row is written as tranno:itemcode:qty. The 20 and 24 make the 44 units seen
        ' in the batch and stock checks of SaveTests.
        Assert.Equal({"1:1001:20", "2:1002:24"}, report.Item1.Rows.Cast(Of DataRow).Select(Function(r) r("tranno") & ":" & r("itemcode") & ":" & CDbl(r("qty"))).ToArray())
        Assert.Empty(report.Item2)
        ' scompnameprint replaces the company name on the report, and the apostrophe in it must
        ' reach the report unchanged.
        scompnameprint = "Ali's Tiles"
        Assert.Equal("Ali's Tiles", CStr(Shown(Form.cmdPrintDC).Item1.Rows(0)("distname")))
    End Sub

    <Fact>
    Public Sub ExportWritesTheInvoiceTableToTheChosenFile()
        OpenForm()
        BrowseTo("26110001")
        ' A fresh temp name keeps runs apart; the file is read and then deleted.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xls")
        Using answers As New ModalAnswers(Sub(f)
                                              ' The save dialog is answered by writing the path
                                              ' into its combo box that holds a ".xls" name, then
                                              ' clicking Save.
                                              f.Controls.OfType(Of ComboBox).Single(Function(c) c.Text.EndsWith(".xls")).Text = file
                                              f.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                          End Sub)
            Form.CompanyProfileToolStripMenuItem.PerformClick()
        End Using
        ' The exported file holds HTML table text. The test checks a line description and three
        ' total cells.
        Dim html As String = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Assert.Contains("Wall Tile 30x60", html)
        Assert.Contains("Sub Total : </td><td align='right' valign='top' style='border: solid 1px blue;'>34760", html)
        Assert.Contains("Discount : </td><td align='right' valign='top' style='border: solid 1px blue;'>0", html)
        Assert.Contains("Gross Amount : </td><td align='right' valign='top' style='border: solid 1px blue;'>34760", html)
    End Sub

    <Fact>
    Public Sub EachSaysSoWhenTheVoucherHasNoRows()
        OpenForm()
        ' With nothing loaded, both the export and the challan print report no data, and each
        ' message is closed with one OK. cmdPrintDC is enabled by hand so its click handler runs.
        Using answers As New ModalAnswers(Reply(DialogResult.OK), Reply(DialogResult.OK))
            Form.CompanyProfileToolStripMenuItem.PerformClick()
            Form.cmdPrintDC.Enabled = True
            Form.cmdPrintDC.PerformClick()
            Assert.Equal({"Data not exist for selected criteria", "Data not exist for selected criteria"}, answers.Texts)
        End Using
    End Sub
End Class

Public Class PickQuoteTests
    Inherits FormTestBase

    <Fact>
    Public Sub PickedQuoteBringsItsCustomerAndIsSavedWithTheInvoice()
        OpenForm()
        Form.cmdNew.PerformClick()
        ' Cancelling the quote list leaves squoteno empty. Picking a quote fills the customer,
        ' phone and salesperson from it.
        Using answers As New ModalAnswers(Reply(DialogResult.Cancel))
            Form.pickQuote.PerformClick()
        End Using
        Assert.Equal("", Form.squoteno.Text)
        Using answers As New ModalAnswers(Pick("26110001"))
            Form.pickQuote.PerformClick()
        End Using
        Assert.Equal({"26110001", "C002", "Noor Interiors", "0300-2222222", "S02"}, {Form.squoteno.Text, Form.corrcode.Text, Form.prtyname.Text, Form.telno.Text, Form.spercode.Text})
        Form.BAdd1.PerformClick()
        TypeCell(0, "locacode", "1")
        TypeCell(0, "itemcode", "1003")
        TypeCell(0, "qty", "1")
        ' Saving writes the quote number into the invoice's glmast row, which the query checks.
        Form.cmdSav.PerformClick()
        Dim no As String = Form.vochno.Text
        Assert.Equal("26110001", Scalar("select squoteno from glmast where vochtype='SLS' and brancode=1 and vochno='" & no & "'"))

        ' Prev then Next reloads the saved invoice from the database, so squoteno survives a
        ' reload. In edit mode, pickQuote is locked for this user.
        Form.cmdPrev.PerformClick()
        Form.cmdNext.PerformClick()
        Assert.Equal({no, "26110001"}, {Form.vochno.Text, Form.squoteno.Text})
        Form.cmdEdt.PerformClick()
        Assert.False(Form.pickQuote.Enabled)
    End Sub

    <Fact>
    Public Sub TypeAUserMayPickAgainOnAnInvoiceWithAQuote()
        ' The invoice is given a quote first, yet a type "A" user still finds pickQuote enabled in
        ' edit mode.
        ExecParams("update glmast set squoteno=@p0 where vochtype='SLS' and vochno='26110001' and brancode=1", "26110001")
        OpenForm("ADMIN", "A")
        BrowseTo("26110001")
        Form.cmdEdt.PerformClick()
        Assert.True(Form.pickQuote.Enabled)
    End Sub
End Class
