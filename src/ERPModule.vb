Imports System.Configuration
Imports MySql.Data.MySqlClient

''' <summary>
''' The ERP's globals that the form reads, and the program's start. Main stands in for the ERP's
''' sign-in and company choice: it takes the user, branch, company and connection from App.config.
''' </summary>
Public Module ERPModule
    Public dsnCompType As String = "MYSQL"
    Public dsnCompStr As String = ""
    ''' <summary>Suffix of the year-specific tables; this database has one set, so it stays empty.</summary>
    Public sYearTag As String = ""
    Public sUserId As String = ""
    Public sUserType As String = ""
    Public sBranCode As String = ""
    Public sDTDefaultFMT As String = "yyyy-MM-dd"
    Public sCompName, sCompaddr, sComptelno, sCompUrl, sCompemailid, sCompgstno, sCompntnno, scompnameprint As String
    Public mCommCode As String = ""

    ''' <summary>Record positions; the form compares recNone with AddMode, whose editing value is 1.</summary>
    Public Enum eRecPosn
        recNone = 1
    End Enum

    Public Function calcDiv(ByVal a As Double, ByVal b As Double) As Double
        If b = 0 Then Return 0
        Return a / b
    End Function

    Public Sub LoadSettings()
        Dim s As System.Collections.Specialized.NameValueCollection = ConfigurationManager.AppSettings
        dsnCompStr = s("ConnectionString")
        sUserId = s("UserId")
        sUserType = s("UserType")
        sBranCode = s("BranchCode")
        sCompName = s("CompName")
        scompnameprint = s("CompName")
        sCompaddr = s("CompAddress")
        sComptelno = s("CompTelNo")
        sCompUrl = s("CompUrl")
        sCompemailid = s("CompEmail")
        sCompgstno = s("CompGstNo")
        sCompntnno = s("CompNtnNo")
    End Sub

    Public Sub Main()
        LoadSettings()
        Application.Run(New OESLSUpdt)
    End Sub

    ''' <summary>Runs a query whose values travel as parameters @p0, @p1, ...; isnull and select top N
    ''' are taken as the data library takes them.</summary>
    Friend Function QueryTable(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
        Dim table As New DataTable
        Using adapter As New MySqlDataAdapter(ToMariaDb(sql), dsnCompStr)
            For i As Integer = 0 To values.Length - 1
                adapter.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            adapter.Fill(table)
        End Using
        Return table
    End Function

    ''' <summary>Runs a statement whose values travel as parameters @p0, @p1, ...</summary>
    Friend Sub ExecParams(ByVal sql As String, ByVal ParamArray values As Object())
        Using conn As New MySqlConnection(dsnCompStr), cmd As New MySqlCommand(sql, conn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            conn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module
