Imports System.Reflection

''' <summary>Line entry through the grid's own events, pricing, packing units and totals.</summary>
Public Class LineEntryTests
    Inherits FormTestBase

    ''' <summary>
    ''' Val takes the leading number of the cell's text, so the assertions compare plain doubles
    ''' whatever type the cell holds.
    ''' </summary>
    Private Function Cell(ByVal row As Integer, ByVal column As String) As Double
        Return Val(Form.DataGridView1.Rows(row).Cells(column).Value)
    End Function

    ''' <summary>
    ''' Adds a row with BAdd1 and types store 1, then the item, then the quantity into the last row,
    ''' the same order a user fills them in.
    ''' </summary>
    Private Sub NewLine(ByVal item As String, ByVal qty As String)
        Form.BAdd1.PerformClick()
        Dim row As Integer = Form.DataGridView1.Rows.Count - 1
        TypeCell(row, "locacode", "1")
        TypeCell(row, "itemcode", item)
        TypeCell(row, "qty", qty)
    End Sub

    ''' <summary>
    ''' Starts a new invoice for customer C001, whose category sets the rates the tests expect.
    ''' </summary>
    Private Sub NewInvoice()
        OpenForm()
        Form.cmdNew.PerformClick()
        Form.corrcode.Text = "C001"
    End Sub

    <Fact>
    Public Sub LineIsPricedSplitIntoBoxesAndTotalled()
        NewInvoice()
        NewLine("1001", "10")
        Assert.Equal({"1", "Main Store", "Floor Tile 60x60", "SQM"}, {CStr(Form.DataGridView1.Rows(0).Cells("tranno").Value), CStr(Form.DataGridView1.Rows(0).Cells("locadesc").Value), CStr(Form.DataGridView1.Rows(0).Cells("itemdesc").Value), CStr(Form.DataGridView1.Rows(0).Cells("pkngunit").Value)})
        ' Customer category 1, rate effective 2026-06-01; 10 / 1.44 = 6.944 boxes: 6 and 7.55 pieces.
        Assert.Equal({1450, 6, 8, 14500}, {Cell(0, "rate"), Cell(0, "qtyc"), Cell(0, "qtyp"), Cell(0, "amount")})

        ' Typing 2 boxes rebuilds qty from the boxes and the 8 pieces already kept: 2 × 1.44 + 8 ×
        ' 0.18 = 4.32, where 0.18 per piece follows from 1.36 left over above giving 7.55 pieces.
        ' Then 4.32 × 1450 = 6264.
        TypeCell(0, "qtyc", "2")
        Assert.Equal({4.32, 6264}, {Math.Round(Cell(0, "qty"), 4), Cell(0, "amount")})
        ' 10% of 6264 is 626.4, kept as 626, which leaves 5638.
        TypeCell(0, "discpct", "10")
        Assert.Equal({626, 5638}, {Cell(0, "discamnt"), Cell(0, "netamnt")})
        ' A new rate reprices the same 4.32 to 4320, and the 10% discount is recomputed to 432
        ' with net 3888.
        TypeCell(0, "rate", "1000")
        Assert.Equal({4320, 432, 3888}, {Cell(0, "amount"), Cell(0, "discamnt"), Cell(0, "netamnt")})

        ' An invoice discount of 5% on the 3888 line net is 194.4, shown as 194 and also written
        ' back onto the line. tnetamnt 3694 is taken after it, and nnetamnt adds the 100 typed
        ' into cartamnt.
        Form.invdiscp.Text = "5"
        Form.cartamnt.Text = "100"
        Assert.Equal({4320, 432, 3694, 194, 3794}, {Val(Form.tamount.Text), Val(Form.tdiscamnt.Text), Val(Form.tnetamnt.Text), Val(Form.invdisca.Text), Val(Form.nnetamnt.Text)})
        Assert.Equal(194, Cell(0, "invdisca"))

        ' A new row numbers itself 2 and takes over the previous row's store and its description.
        Form.BAdd1.PerformClick()
        Assert.Equal({"2", "1", "Main Store"}, {CStr(Form.DataGridView1.Rows(1).Cells("tranno").Value), CStr(Form.DataGridView1.Rows(1).Cells("locacode").Value), CStr(Form.DataGridView1.Rows(1).Cells("locadesc").Value)})
        TypeCell(1, "itemcode", "1002")
        TypeCell(1, "qty", "10")
        ' Item 1002 priced at 240 × 10 = 2400 adds into tamount. The total returning to 4320 after
        ' BDel1 shows that the second row was the one removed.
        Assert.Equal(4320 + 2400, Val(Form.tamount.Text))
        Form.BDel1.PerformClick()
        Assert.Equal(1, Form.DataGridView1.Rows.Count)
        Assert.Equal(4320, Val(Form.tamount.Text))
    End Sub

    ''' <summary>
    ''' Each case types a qty, checks the box and piece split, then types boxes and expects qty =
    ''' boxes × count per box + kept pieces. For 1004, 25 splits into 2 and 5, and one typed box
    ''' gives 10 + 5 = 15, so a box holds 10. For 1002, 2 boxes over 30 pieces give 54, so a box
    ''' holds 12.
    ''' </summary>
    <Theory>
    <InlineData("1002", "30", 0, 30, "2", 54)>
    <InlineData("1003", "2", 0, 2, "1", 3)>
    <InlineData("1004", "30", 3, 0, "1", 10)>
    <InlineData("1004", "25", 2, 5, "1", 15)>
    Public Sub PackingUnitsSplitQtyAndBoxesRebuildIt(ByVal item As String, ByVal qty As String, ByVal boxes As Double, ByVal pieces As Double, ByVal typedBoxes As String, ByVal rebuilt As Double)
        NewInvoice()
        NewLine(item, qty)
        Assert.Equal({boxes, pieces}, {Cell(0, "qtyc"), Cell(0, "qtyp")})
        TypeCell(0, "qtyc", typedBoxes)
        Assert.Equal(rebuilt, Cell(0, "qty"))
    End Sub

    ''' <summary>
    ''' A qty of -5 and a rate of -1 are both refused, so the line keeps 10 × 240 = 2400 and the
    ''' invoice total still matches it.
    ''' </summary>
    <Fact>
    Public Sub NegativeQtyOrRateIsRefusedAndLeavesTheLine()
        NewInvoice()
        NewLine("1002", "10")
        TypeCell(0, "qty", "-5")
        Assert.Equal(2400, Cell(0, "amount"))
        TypeCell(0, "rate", "-1")
        Assert.Equal(2400, Cell(0, "amount"))
        Assert.Equal(2400, Val(Form.tamount.Text))
    End Sub

    ''' <summary>
    ''' A rejected item code blanks the description and resets qty to "0", even though a valid item
    ''' had already been priced on that line.
    ''' </summary>
    <Fact>
    Public Sub UnknownStoreOrItemIsReportedAndTheItemLineLeftBlank()
        NewInvoice()
        Form.BAdd1.PerformClick()
        TypeCell(0, "locacode", "9")
        Assert.Equal("Invalid Code, please enter a valid one!", Form.txtMessage.Text)
        TypeCell(0, "locacode", "1")
        TypeCell(0, "itemcode", "1002")
        TypeCell(0, "qty", "10")
        TypeCell(0, "itemcode", "9999")
        Assert.Equal("Invalid Code, please enter a valid one!", Form.txtMessage.Text)
        Assert.Equal({"", "0"}, {Trim(CStr(Form.DataGridView1.Rows(0).Cells("itemdesc").Value)), CStr(Form.DataGridView1.Rows(0).Cells("qty").Value)})
    End Sub

    ''' <summary>
    ''' For item 1003 at store 1, 11 turns the row pink and 10 turns it white again, so the row is
    ''' pink only when qty exceeds what that store holds.
    ''' </summary>
    <Fact>
    Public Sub LineAboveItsStoreStockTurnsPink()
        NewInvoice()
        NewLine("1003", "11")
        Assert.Equal(Drawing.Color.Pink, Form.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
        TypeCell(0, "qty", "10")
        Assert.Equal(Drawing.Color.White, Form.DataGridView1.Rows(0).DefaultCellStyle.BackColor)
    End Sub

    ''' <summary>
    ''' Lines of 2400 and 7200 share the 400 invoice discount in proportion to their amounts: 400 ×
    ''' 2400 / 9600 = 100, and the rest is 300. The net is 9600 − 400 = 9200.
    ''' </summary>
    <Fact>
    Public Sub InvoiceDiscountByAmountIsSpreadOverTheLines()
        NewInvoice()
        NewLine("1002", "10")
        NewLine("1002", "30")
        Form.invdisca.Text = "400"
        Assert.Equal({100, 300}, {Cell(0, "invdisca"), Cell(1, "invdisca")})
        Assert.Equal(9200, Val(Form.nnetamnt.Text))
    End Sub

    <Fact>
    Public Sub SalespersonListSetsTheCode()
        NewInvoice()
        ' Choosing the second salesperson entry writes that entry's code into spercode.
        Form.sperdesc.SelectedIndex = 1
        Assert.Equal("S02", Form.spercode.Text)
    End Sub

    <Fact>
    Public Sub NumericCellsTakeOnlyANumberWhenTypedInto()
        NewInvoice()
        NewLine("1002", "1")
        Dim grid As DataGridView = Form.DataGridView1
        grid.CurrentCell = grid.Rows(0).Cells("qty")
        grid.BeginEdit(True)
        Dim box As TextBox = grid.EditingControl
        box.Text = "1"
        box.SelectionStart = 1
        ' OnKeyPress is protected on Control, so it is invoked by reflection on the editing
        ' TextBox to raise KeyPress through the form's handlers. Handled = True means the key was
        ' refused.
        Dim onKeyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim refused = Function(key As Char)
                          Dim args As New KeyPressEventArgs(key)
                          onKeyPress.Invoke(box, {args})
                          Return args.Handled
                      End Function
        ' Letters and a minus sign are refused; digits, a first decimal point and backspace (char
        ' 8) pass.
        Assert.Equal({True, False, False, True, False}, {refused("a"c), refused("5"c), refused("."c), refused("-"c), refused(ChrW(8))})
        ' Once the text already holds a point, a second point is refused.
        box.Text = "1.5"
        Assert.True(refused("."c))
        ' CancelEdit drops the text typed into the cell so it is never committed to the line.
        grid.CancelEdit()
    End Sub
End Class
