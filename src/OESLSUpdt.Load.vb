Partial Public Class OESLSUpdt
    Inherits System.Windows.Forms.Form

    Private Sub OESLSUpdt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        vochtype.Text = "SLS"
        brancode.Text = sBranCode
        mCurrDate = Today
        sperdesc.DisplayMember = "acctdesc"
        sperdesc.ValueMember = "acctcode"
        sperdesc.DataSource = QueryTable("select distinct acctcode, acctdesc from glaccts" & sYearTag & " where isspers=1 order by acctdesc")

        ' The signed-in user's rights on this form; a user with no row gets none.
        Dim rights As DataTable = QueryTable("select alowadd, alowedt, alowdel, alowprnt from aduserrights where userid=@p0 and formname=@p1", sUserId, Me.Name)
        If rights.Rows.Count > 0 Then
            AlowAdd = Val(rights.Rows(0)("alowadd") & "") > 0
            AlowEdt = Val(rights.Rows(0)("alowedt") & "") > 0
            AlowDel = Val(rights.Rows(0)("alowdel") & "") > 0
            AlowPrnt = Val(rights.Rows(0)("alowprnt") & "") > 0
        End If

        SetupGridView1()
        InitReco()
    End Sub

    ''' <summary>
    ''' In browse mode the voucher in vochno becomes the current record when it exists for this
    ''' branch and type, else there is none; then the form is filled and its controls set.
    ''' </summary>
    Private Sub InitReco()
        If AddMode = VariantType.Empty Then
            Dim found As DataTable = QueryTable("select 1 from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(brancode.Text), vochtype.Text, vochno.Text)
            CurRec = IIf(found.Rows.Count > 0, VariantType.Null, VariantType.Empty)
        End If
        RefrForm()
        ActiForm()
    End Sub

    ''' <summary>Brings in one of the branch's open quotations with its customer and salesperson.</summary>
    Private Sub pickQuote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pickQuote.Click
        Dim quote As String = HelpShow("squoteno", Me.Name, brancode.Text, "vochno", "")
        If Len(Trim(quote)) = 0 Then Exit Sub
        Dim rs As DataTable = QueryTable("select corrcode, spercode from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(brancode.Text), "SQT", quote)
        If rs.Rows.Count = 0 Then Exit Sub
        squoteno.Text = quote
        corrcode.Text = IIf(IsDBNull(rs.Rows(0)("corrcode")), "", rs.Rows(0)("corrcode"))
        corrcode_LostFocus(corrcode, e)
        If Not IsDBNull(rs.Rows(0)("spercode")) Then sperdesc.SelectedValue = rs.Rows(0)("spercode")
        spercode.Text = IIf(IsDBNull(rs.Rows(0)("spercode")), "", rs.Rows(0)("spercode"))
    End Sub

    Private Sub CompanyProfileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyProfileToolStripMenuItem.Click
        RefrPrnt(2)
    End Sub
End Class
