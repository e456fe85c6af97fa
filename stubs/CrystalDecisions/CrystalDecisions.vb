' Plain stand-in for the Crystal Reports engine and its Windows Forms viewer, which cannot be
' had here. A ReportDocument keeps the rows it is bound to and its parameter values; the
' viewer shows both in grids instead of a laid-out report.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private mRows As DataTable
        Private ReadOnly mParameters As New SortedDictionary(Of Integer, Object)

        Public Sub SetDataSource(ByVal dataSet As DataTable)
            mRows = dataSet
        End Sub

        Public Sub SetParameterValue(ByVal index As Integer, ByVal value As Object)
            mParameters(index) = value
        End Sub

        Friend ReadOnly Property Rows As DataTable
            Get
                Return mRows
            End Get
        End Property

        Friend ReadOnly Property Parameters As SortedDictionary(Of Integer, Object)
            Get
                Return mParameters
            End Get
        End Property
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly mRowsGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "Rows"}
        Private ReadOnly mParamGrid As New DataGridView With {.Dock = DockStyle.Bottom, .Height = 120, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "Parameters"}
        Private mSource As Object

        Public Sub New()
            Controls.Add(mRowsGrid)
            Controls.Add(mParamGrid)
        End Sub

        Public Property ReportSource As Object
            Get
                Return mSource
            End Get
            Set(ByVal value As Object)
                mSource = value
                ' A source that is not a ReportDocument, such as a report file path, leaves both
                ' grids empty in this stub, whereas the Crystal viewer also loads and shows a
                ' report from a file path.
                Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                mRowsGrid.DataSource = If(report Is Nothing, Nothing, report.Rows)
                Dim parameters As New DataTable
                parameters.Columns.Add("Parameter", GetType(Integer))
                parameters.Columns.Add("Value", GetType(String))
                If report IsNot Nothing Then
                    For Each p As KeyValuePair(Of Integer, Object) In report.Parameters
                        parameters.Rows.Add(p.Key, Convert.ToString(p.Value))
                    Next
                End If
                mParamGrid.DataSource = parameters
            End Set
        End Property
    End Class
End Namespace
