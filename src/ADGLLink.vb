''' <summary>
''' Voucher numbering and the voucher's postings to the general ledger (gltran).
''' </summary>
Public Module ADGLLink
    ''' <summary>
    ''' The next free voucher number of the type in the branch, numbered within the month of the
    ''' voucher date: the date's yyMM followed by a four-digit running number, e.g. 26120007.
    ''' </summary>
    Public Function ChckGLVno(ByVal vochdate As Date, ByVal vochtype As String, ByVal brancode As String) As String
        Dim prefix As String = Format(vochdate, "yyMM")
        Dim last As DataTable = QueryTable("select max(vochno) from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno like @p2", Val(brancode), vochtype, prefix & "____")
        Dim lastNo As Integer = 0
        If Not IsDBNull(last.Rows(0)(0)) Then lastNo = Val(Right(last.Rows(0)(0), 4))
        Return prefix & Format(lastNo + 1, "0000")
    End Function

    ''' <summary>
    ''' Posts the saved voucher: the customer (glmast.corrcode) debited and the branch's sales
    ''' account (adsetup.salesacct) credited with glmast.salesamnt on the voucher date. The
    ''' voucher's earlier postings are removed first, so saving twice posts once.
    ''' </summary>
    Public Sub GenrGLLink(ByVal brancode As String, ByVal vochtype As String, ByVal vochno As String)
        RemoveGLLink(brancode, vochtype, vochno)
        Const post As String = "insert into gltran{3}(brancode,vochtype,vochno,vochdate,tranno,acctcode,narration,dramount,cramount,iscancel) " &
            "select a.brancode,a.vochtype,a.vochno,a.vochdate,@p3,{0},concat(a.vochtype,' ',a.vochno),{1},{2},0 " &
            "from glmast{3} a left join adsetup s on s.brancode=a.brancode where a.brancode=@p0 and a.vochtype=@p1 and a.vochno=@p2"
        ExecParams(String.Format(post, "a.corrcode", "a.salesamnt", "0", sYearTag), Val(brancode), vochtype, vochno, 1)
        ExecParams(String.Format(post, "s.salesacct", "0", "a.salesamnt", sYearTag), Val(brancode), vochtype, vochno, 2)
    End Sub

    ''' <summary>Removes the voucher's postings.</summary>
    Public Sub RemoveGLLink(ByVal brancode As String, ByVal vochtype As String, ByVal vochno As String)
        ExecParams("delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(brancode), vochtype, vochno)
    End Sub
End Module
