' Produces a sales document in two ways: an HTML invoice string built from the form's header
' controls and the rows of the form-level dtTable, and a delivery challan shown through a Crystal
' report. cmdPrintDC_Click refills dtTable from a joined voucher query before binding it to the
' report. ConvertToHtmlFile_with_Images only reads dtTable, so it shows whatever rows were last
' loaded there, and it needs the columns tranno, itemcode, itemdesc, itembrand, qty, rate, discpct
' and amount. The two discount text boxes call RefrTotal to recalculate totals, but only while
' AddMode is 1 or more.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a complete HTML document as one string and does not write any file. It has three
    ''' parts: a header table of customer and voucher fields, an item table with one row per dtTable
    ''' row followed by three summary rows, and a signature block.
    ''' </summary>
    Private Function ConvertToHtmlFile_with_Images() As String

        Dim mfields, mfields1 As String

        'Create a StringBuilder Object
        Dim htmlTxt As New Text.StringBuilder

        htmlTxt.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        htmlTxt.Append("<head>")
        htmlTxt.Append("<title>")
        htmlTxt.Append("</title>")
        htmlTxt.Append("<style>")
        htmlTxt.Append("p.ex1 {")
        htmlTxt.Append("padding-bottom: 25px;")
        htmlTxt.Append("}")
        htmlTxt.Append("</style>")
        htmlTxt.Append("</head>")
        htmlTxt.Append("<body>")

        htmlTxt.Append("<br />")
        htmlTxt.Append("<center><h1>" & scompnameprint & "</center></h1>")
        htmlTxt.Append("<center><h3>Sales Invoice</center></h3>")
        htmlTxt.Append("</p>")
        htmlTxt.Append("</p>")

        ' This borderless header table has a first row holding customer, quotation and date, then
        ' one row each for name, address and contact number. Every value sits in a cell with a
        ' blue border.
        htmlTxt.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")

        'Line # 2
        htmlTxt.Append("<tr align='left' valign='top'>")
        htmlTxt.Append("<td width='90px' align='left' valign='top'>")
        htmlTxt.Append("Customer :")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append(corrcode.Text)
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='90px' align='left' valign='top'>")
        htmlTxt.Append("Quotation :")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The type and number are joined by " - ", so type "SI" with number "105" shows as "SI -
        ' 105".
        htmlTxt.Append(vochtype.Text + " - " + vochno.Text)
        htmlTxt.Append("</td>")

        htmlTxt.Append("<td width='90px' align='right' valign='top'>")
        htmlTxt.Append("Date :")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The date is written as a two-digit day, a three-letter month and a four-digit year,
        ' separated by hyphens.
        htmlTxt.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")
        htmlTxt.Append("<tr></tr>")
        'Line # 3
        htmlTxt.Append("<tr align='left' valign='top'>")
        htmlTxt.Append("<td width='90px' align='left' valign='top'>")
        htmlTxt.Append("Name :")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append(prtyname.Text)
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")
        'Line # 4
        htmlTxt.Append("<tr align='left' valign='top'>")
        htmlTxt.Append("<td width='90px' align='left' valign='top'>")
        htmlTxt.Append("Address :")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append(address.Text)
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")
        'Line # 5
        htmlTxt.Append("<tr align='left' valign='top'>")
        htmlTxt.Append("<td width='90px' align='left' valign='top'>")
        htmlTxt.Append("Contact # :")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append(telno.Text)
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")

        htmlTxt.Append("</table>")


        htmlTxt.Append("</p>")
        htmlTxt.Append("</p>")
        ' The item table has nine columns. Every row below, including the header, the data rows
        ' and the three summary rows, must emit exactly nine cells in the same order, or the
        ' columns will not line up.
        htmlTxt.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        htmlTxt.Append("style='border: solid 1px Silver; font-size: x-small;'>")
        mfields = ""
        mfields = "TRANNO,ITEMCODE,ITEMDESC,ITEMBRAND,qtydsp"
        mfields = UCase(mfields)

        mfields1 = ""
        mfields1 = "TRANNO,qtydsp"
        mfields1 = UCase(mfields1)

        'Column Names
        htmlTxt.Append("<tr align='center' valign='top'>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("S.No.")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Item_Code")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Item_Description")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Picture")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Qty")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Unit_Price")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Disc%")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Net Price")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("<strong>")
        htmlTxt.Append("Amount")
        htmlTxt.Append("</strong>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")


        Dim i As Integer = 0
        Dim rate As Double
        'Data from Grid to Html
        For i = 0 To dtTable.Rows.Count - 1
            htmlTxt.Append("<tr align='left' valign='top'>")
            'Tranno
            htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlTxt.Append(dtTable.Rows(i).Item("tranno"))
            htmlTxt.Append("</td>")
            'ItemCode
            htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlTxt.Append(dtTable.Rows(i).Item("itemcode"))
            htmlTxt.Append("</td>")
            'itemdesc
            htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            ' Description and brand are appended one after the other with no separator between
            ' them.
            htmlTxt.Append(dtTable.Rows(i).Item("itemdesc"))
            htmlTxt.Append(dtTable.Rows(i).Item("itembrand"))
            htmlTxt.Append("</td>")
            'Picture
            htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlTxt.Append("</td>")
            'Qty
            htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlTxt.Append(dtTable.Rows(i).Item("qty"))
            htmlTxt.Append("</td>")
            'Unit_Price
            htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlTxt.Append(dtTable.Rows(i).Item("rate"))
            htmlTxt.Append("</td>")
            'Disc%
            htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlTxt.Append(dtTable.Rows(i).Item("discpct"))
            htmlTxt.Append("</td>")
            'Net Price
            rate = 0

            If IsDBNull(dtTable.Rows(i).Item("discpct")) Then
                rate = Val(dtTable.Rows(i).Item("rate"))
            Else
                If Val(dtTable.Rows(i).Item("discpct")) <> 0 Then
                    rate = Val(dtTable.Rows(i).Item("rate")) - (Val(dtTable.Rows(i).Item("rate")) * calcDiv(Val(dtTable.Rows(i).Item("discpct")), 100))
                Else
                    rate = Val(dtTable.Rows(i).Item("rate"))
                End If
            End If

            htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' The net price is rounded to four decimal places, while the summary amounts below are
            ' rounded to two.
            htmlTxt.Append(Math.Round(rate, 4))
            htmlTxt.Append("</td>")

            'Amount
            htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' The line amount is copied from the row as it is. It is not recomputed from qty and
            ' the net price shown beside it, so the two can differ.
            htmlTxt.Append(dtTable.Rows(i).Item("amount"))
            htmlTxt.Append("</td>")
            htmlTxt.Append("</tr>")
        Next


        ' Each summary row puts its label in the Net Price column and its value in the Amount
        ' column. The other seven cells stay empty so the row still spans all nine columns.
        htmlTxt.Append("<tr align='left' valign='top'>")
        'Tranno
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'ItemCode
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'itemdesc
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Picture
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Qty
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Unit_Price
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Disc%
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Net Price
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("Sub Total : ")
        htmlTxt.Append("</td>")
        'Amount
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' The sub total comes from the tamount text box, not from a sum of the rows. Val gives 0
        ' for text that is not a number.
        htmlTxt.Append(Math.Round(Val(tamount.Text), 2))
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")

        htmlTxt.Append("<tr align='left' valign='top'>")
        'Tranno
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'ItemCode
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'itemdesc
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Picture
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Qty
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Unit_Price
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Disc%
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Net Price
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("Discount : ")
        htmlTxt.Append("</td>")
        'Amount
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' The discount shown is the amount in tdiscamnt, rounded to two decimals.
        htmlTxt.Append(Math.Round(Val(tdiscamnt.Text), 2))
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")

        htmlTxt.Append("<tr align='left' valign='top'>")
        'Tranno
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'ItemCode
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'itemdesc
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Picture
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Qty
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Unit_Price
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Disc%
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("</td>")
        'Net Price
        htmlTxt.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlTxt.Append("Gross Amount : ")
        htmlTxt.Append("</td>")
        'Amount
        htmlTxt.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' Gross is the sub total minus the discount, so 1000 in tamount and 50 in tdiscamnt give
        ' 950.
        htmlTxt.Append(Math.Round(Val(tamount.Text) - Val(tdiscamnt.Text), 2))
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")

        htmlTxt.Append("</table>")


        htmlTxt.Append("<br />")
        htmlTxt.Append("<br />")
        htmlTxt.Append("<br />")
        htmlTxt.Append("<br />")
        ' This borderless table holds two signature lines with the captions Accounts and Sales
        ' beneath them.
        htmlTxt.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")


        htmlTxt.Append("<tr align='center' valign='top'>")
        htmlTxt.Append("<td width='200px' align='left' valign='top' >")
        htmlTxt.Append("<hr style='border: 1px solid black;'/>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='200px' align='right' valign='top' >")
        htmlTxt.Append("<hr style='border: 1px solid black;'/>")
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")

        htmlTxt.Append("<tr align='center' valign='top'>")
        htmlTxt.Append("<td width='200px' align='left' valign='top' >")
        htmlTxt.Append("Accounts")
        htmlTxt.Append("</td>")
        htmlTxt.Append("<td width='200px' align='right' valign='top' >")
        htmlTxt.Append("Sales")
        htmlTxt.Append("</td>")
        htmlTxt.Append("</tr>")
        htmlTxt.Append("</table>")


        htmlTxt.Append("<br />")
        htmlTxt.Append("<br />")


        htmlTxt.Append("</body>")
        htmlTxt.Append("</html>")
        ' Assigning to the function name sets the return value to the finished HTML.
        ConvertToHtmlFile_with_Images = htmlTxt.ToString

    End Function

    ''' <summary>
    ''' TextChanged also fires when code sets the text, so while AddMode is 0 any change leaves the
    ''' totals as they are.
    ''' </summary>
    Private Sub invdiscp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles invdiscp.TextChanged
        If AddMode >= 1 Then
            RefrTotal()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same AddMode rule as the percentage box, so editing either discount field
    ''' triggers the same RefrTotal recalculation.
    ''' </summary>
    Private Sub invdisca_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles invdisca.TextChanged
        If AddMode >= 1 Then
            RefrTotal()
        End If
    End Sub

    ''' <summary>
    ''' Loads the current voucher's header, lines and company details into dtTable and shows them
    ''' through the OEPrntDC report in a modal viewer.
    ''' </summary>
    Private Sub cmdPrintDC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintDC.Click

        ' Switches to the first tab before querying, so the voucher fields on that tab stay in
        ' view.
        TabControl1.SelectedTab = TabPage1
        ' The busy cursor is reset to the default on both branches, before the message box or the
        ' viewer appears.
        Me.Cursor = Cursors.AppStarting

        Dim sSqlString As String
        Dim ReportDCTmp As ShowReport

        sSqlString = ""
        ' The company details become constant columns on every row, so the report reads them from
        ' the same data source as the lines. They travel as the parameters @p0 to @p6.
        sSqlString = "select @p0 as distname,"
        sSqlString = sSqlString & "@p1 as distaddr,@p2 as disttel,"
        sSqlString = sSqlString & "@p3 as url,@p4 as emailid,"
        sSqlString = sSqlString & "@p5 as sregno,@p6 as ntnno,"

        ' The header fields come from glmast (alias a). sinvno is also returned under extra
        ' aliases so the report can bind it by those names.
        sSqlString = sSqlString & "a.vochtype,a.vochno,a.vochdate,a.refno,a.refdate,a.remarks,"
        sSqlString = sSqlString & "a.sinvtype,a.sinvno,a.sinvno as sorderno,a.sinvno as refno,"
        sSqlString = sSqlString & "a.prtyname as PrtyName,"
        sSqlString = sSqlString & "a.address as address1,a.address as prtyaddr,a.telno as PrtyTel,c.strno as PrtyGST,"
        sSqlString = sSqlString & "a.corrcode as PrtyCode,c.acctdesc as PrtyDesc,"
        sSqlString = sSqlString & "a.footer1,a.footer2,a.footer3,a.footer4,a.footer5,"
        sSqlString = sSqlString & "a.spercode,e.acctdesc as spername,a.cartamnt,"
        sSqlString = sSqlString & "b.tranno,b.locacode,b.itemcode,d.itemdesc,d.packsize,d.pkngunit,b.baseunit,"
        ' Quantity columns fall back to 0 when a header has no matching line, because the left
        ' join returns nulls for b.
        sSqlString = sSqlString & "g.branddesc as itembrand,isnull(b.qty,0) as qty,isnull(b.qtyc,0) as qtyc,isnull(b.qtyp,0) as qtyp "
        ' Each table name gets sYearTag added, so the query reads that year's tables. icitembrands
        ' has no suffix and is shared.
        sSqlString = sSqlString & "from (((((glmast" & sYearTag & " a "
        ' Because these are left joins, a voucher without lines still returns one row, with its
        ' line columns empty.
        sSqlString = sSqlString & "left join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        sSqlString = sSqlString & "left join glaccts" & sYearTag & " c on c.brancode=a.brancode and c.acctcode=a.corrcode) "
        sSqlString = sSqlString & "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        sSqlString = sSqlString & "left join glaccts" & sYearTag & " e on e.brancode=a.brancode and e.acctcode=a.spercode) "
        sSqlString = sSqlString & "left join icitembrands g on g.brandcode=d.brandcode) "
        ' brancode goes through Val, so text that is not a number becomes 0. The voucher type and
        ' number have single quotes doubled to keep them inside the SQL string literals.
        sSqlString = sSqlString & "where a.brancode=" & Val(brancode.Text) & " "
        sSqlString = sSqlString & "and a.vochtype='" & vochtype.Text.Replace("'", "''") & "' "
        sSqlString = sSqlString & "and a.vochno='" & vochno.Text.Replace("'", "''") & "' "
        ' Ordering by line number makes the challan list lines in the order they were entered.
        sSqlString = sSqlString & "order by b.tranno"

        ' The seven company values are passed in the same order as @p0 to @p6, so any change must
        ' keep the two lists aligned. The result replaces the form-level dtTable, which the HTML
        ' builder also reads.
        dtTable = QueryTable(sSqlString, scompnameprint, sCompaddr, sComptelno, sCompUrl, sCompemailid, sCompgstno, sCompntnno)
        ' Zero rows means no glmast header matched this branch, type and number.
        If dtTable.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
        Else
            Me.Cursor = Cursors.Default
            ' The report takes dtTable as its data source. ShowDialog blocks until the viewer
            ' closes, and only then are the viewer and the report disposed.
            Dim RP As New OEPrntDC
            RP.SetDataSource(dtTable)
            ReportDCTmp = New ShowReport()
            With ReportDCTmp
                .CrystalReportViewer1.ReportSource = RP
                .ShowDialog()
                .Dispose()
            End With
            RP.Dispose()
        End If
    End Sub

End Class
