''' <summary>The lookup dialog behind Find, the customer box, the grid and Switch Branch.</summary>
Public Class LookupTests
    Inherits FormTestBase

    <Fact>
    Public Sub FindLoadsThePickedInvoiceAndCancelKeepsTheCurrentOne()
        OpenForm()
        ' Picking 26110003 from the Find list loads that invoice and its single line.
        Using answers As New ModalAnswers(Pick("26110003"))
            Form.cmdFind.PerformClick()
        End Using
        Assert.Equal("26110003", Form.vochno.Text)
        Assert.Equal(1, Form.DataGridView1.Rows.Count)
        ' When the list is cancelled, the only prompt shown is the list titled "Select vochno",
        ' and the invoice already loaded stays on screen.
        Using answers As New ModalAnswers(Reply(DialogResult.Cancel))
            Form.cmdFind.PerformClick()
            Assert.Equal({"Select vochno"}, answers.Texts)
        End Using
        Assert.Equal("26110003", Form.vochno.Text)
    End Sub

    <Fact>
    Public Sub CustomerComesFromTheListAndFillsOnLeavingTheBox()
        OpenForm()
        Form.cmdNew.PerformClick()
        ' The customer lookup sets only corrcode. The name, address and phone are filled when the
        ' box loses focus, which is raised here by hand.
        Using answers As New ModalAnswers(Pick("Noor"))
            Form.h_corrcode.PerformClick()
        End Using
        Assert.Equal("C002", Form.corrcode.Text)
        Raise(Form.corrcode, "OnLostFocus", EventArgs.Empty)
        Assert.Equal({"Noor Interiors", "22 Canal View, Lahore", "0300-2222222"}, {Form.prtyname.Text, Form.address.Text, Form.telno.Text})

        ' Undo then New starts a clean invoice before trying F2 in the box, which opens the same
        ' list.
        Form.cmdRev.PerformClick()
        Form.cmdNew.PerformClick()
        Using answers As New ModalAnswers(Pick("C001"))
            Raise(Form.corrcode, "OnKeyDown", New KeyEventArgs(Keys.F2))
        End Using
        Assert.Equal("C001", Form.corrcode.Text)

        ' An unknown code is caught when focus moves on to remarks. It shows a single message and
        ' clears the party fields.
        Form.corrcode.Text = "X999"
        Using answers As New ModalAnswers(Reply(DialogResult.OK))
            Form.remarks.Focus()
            Assert.Equal({"Invalid Code, Please re-enter correct one!"}, answers.Texts)
        End Using
        Assert.Equal({"", "", ""}, {Form.prtyname.Text, Form.address.Text, Form.telno.Text})
        Form.cmdRev.PerformClick()
    End Sub

    <Fact>
    Public Sub GridLookupsFillCheckDescribeAndPriceTheLine()
        OpenForm()
        Form.cmdNew.PerformClick()
        Form.corrcode.Text = "C001"
        Form.BAdd1.PerformClick()
        Dim grid As DataGridView = Form.DataGridView1
        Dim row As DataGridViewRow = grid.Rows(0)

        ' Clicking the h_locacode button cell opens the store list, and the picked name fills both
        ' the code and the description.
        Using answers As New ModalAnswers(Pick("Warehouse"))
            grid.CurrentCell = row.Cells("h_locacode")
            Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, 0))
        End Using
        Assert.Equal({"2", "Warehouse"}, {CStr(row.Cells("locacode").Value), CStr(row.Cells("locadesc").Value)})

        ' Picking an item also prices the line, here 240 for customer C001.
        Using answers As New ModalAnswers(Pick("Wall"))
            grid.CurrentCell = row.Cells("h_itemcode")
            Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, 0))
        End Using
        Assert.Equal({"1002", "Wall Tile 30x60", "PCS"}, {CStr(row.Cells("itemcode").Value), CStr(row.Cells("itemdesc").Value), CStr(row.Cells("pkngunit").Value)})
        Assert.Equal(240, Val(row.Cells("rate").Value))

        ' F2 in the locacode cell opens the store list as well.
        Using answers As New ModalAnswers(Pick("Main Store"))
            grid.CurrentCell = row.Cells("locacode")
            Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.F2))
        End Using
        Assert.Equal("1", CStr(row.Cells("locacode").Value))

        Using answers As New ModalAnswers(Pick("Bath"))
            ' Typing "?" into itemcode opens the item list instead of validating the text. Picking
            ' Bath gives 1003, priced at 9000.
            TypeCell(0, "itemcode", "?")
        End Using
        Assert.Equal({"1003", "Bath Set"}, {CStr(row.Cells("itemcode").Value), CStr(row.Cells("itemdesc").Value)})
        Assert.Equal(9000, Val(row.Cells("rate").Value))
    End Sub

    <Fact>
    Public Sub SwitchBranchReloadsForThePickedBranchAndCancelChangesNothing()
        OpenForm()
        BrowseTo("26110001")
        ' Cancelling Switch Branch keeps branch 1 and its browsed invoice. Picking City reloads
        ' with branch 2's invoice and its one line.
        Using answers As New ModalAnswers(Reply(DialogResult.Cancel))
            Form.cmdSwBranch.PerformClick()
        End Using
        Assert.Equal({"1", "First sample"}, {Form.brancode.Text, Form.remarks.Text})
        Using answers As New ModalAnswers(Pick("City"))
            Form.cmdSwBranch.PerformClick()
        End Using
        Assert.Equal({"2", "City sample", "1"}, {Form.brancode.Text, Form.remarks.Text, CStr(Form.DataGridView1.Rows.Count)})
    End Sub
End Class
