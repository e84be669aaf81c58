' A small stand-in for Microsoft.Reporting.WinForms (the report viewer), written from this
' program's calls. It renders no report layout: RefreshReport shows the rows of the first data
' source in a read-only grid.
Imports System.Collections.ObjectModel

Namespace Microsoft.Reporting.WinForms

    ''' <summary>A named source of rows for a report: a BindingSource, DataTable or other list.</summary>
    Public Class ReportDataSource
        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal dataSourceValue As Object)
            Me.Name = name
            Me.Value = dataSourceValue
        End Sub

        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ReportDataSourceCollection
        Inherits Collection(Of ReportDataSource)
    End Class

    ''' <summary>The report shown by a ReportViewer: its data sources and the name of its layout resource.</summary>
    Public Class LocalReport
        Private ReadOnly _dataSources As New ReportDataSourceCollection()

        Public ReadOnly Property DataSources As ReportDataSourceCollection
            Get
                Return _dataSources
            End Get
        End Property

        Public Property ReportEmbeddedResource As String
    End Class

    ''' <summary>Shows the rows of its LocalReport's first data source in a grid.</summary>
    Public Class ReportViewer
        Inherits Control

        Private ReadOnly _localReport As New LocalReport()
        Private ReadOnly _grid As New DataGridView()

        Public Sub New()
            _grid.Dock = DockStyle.Fill
            _grid.ReadOnly = True
            _grid.AllowUserToAddRows = False
            _grid.AllowUserToDeleteRows = False
            _grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            Controls.Add(_grid)
        End Sub

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return _localReport
            End Get
        End Property

        Public Sub RefreshReport()
            If _localReport.DataSources.Count > 0 Then
                _grid.DataSource = _localReport.DataSources(0).Value
            Else
                _grid.DataSource = Nothing
            End If
        End Sub
    End Class

End Namespace
