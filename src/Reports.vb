Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms

''' <summary>The sales invoice report; its eight parameters are the company name and the totals.</summary>
Public Class OEPrntSLS
    Inherits ReportDocument
End Class

''' <summary>The delivery challan report.</summary>
Public Class OEPrntDC
    Inherits ReportDocument
End Class

''' <summary>The window that shows a report in its viewer.</summary>
Public Class ShowReport
    Inherits Form

    Friend WithEvents CrystalReportViewer1 As New CrystalReportViewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Report"
        Size = New Size(900, 600)
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(CrystalReportViewer1)
    End Sub
End Class
