''' <summary>A saved report layout: sort order and the columns shown.</summary>
Public Interface IReport_Master
    Property SORTORDER As String
    Property COLUMNDETAILS As List(Of Report_columns)
End Interface

''' <summary>A report layout as the report wizard builds it.</summary>
Public Class Report_Master
    Implements IReport_Master

    Public Property SORTORDER As String = "" Implements IReport_Master.SORTORDER
    Public Property COLUMNDETAILS As New List(Of Report_columns) Implements IReport_Master.COLUMNDETAILS
End Class

''' <summary>A column of a report: the property it shows, its place and width, and the property's
''' kind ("Numeric" columns are centred).</summary>
Public Class Report_columns
    Public Property PROPERTYID As String = ""
    Public Property ORDERID As Integer
    Public Property COLUMN_SIZE As Integer
    Public Property DATATYPE As String = ""
End Class

Namespace ProfileIndex
    ''' <summary>The index properties documents are profiled with (PROPERTIES).</summary>
    Public Class Profile
        Implements IDisposable

        ''' <summary>Every index property (PROPERTYID, PROPERTYNAME), by name.</summary>
        Public Function GetAllIndexes() As DataTable
            Return BLData.Table("SELECT PROPERTYID, PROPERTYNAME FROM PROPERTIES ORDER BY PROPERTYNAME")
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace

''' <summary>The server's data export jobs (DATAEXPORTJOBS).</summary>
Public Class DataExport
    Implements IDisposable

    ''' <summary>Every job (JOBID, JOBNAME, SOURCE, EXPORTTO, VERSIONING, LASTFILEMODTIME).</summary>
    Public Function GetDataExportJobsData(ByVal Format As DataFillFormat) As DataTable
        Return BLData.Table("SELECT JOBID, JOBNAME, SOURCE, EXPORTTO, VERSIONING, LASTFILEMODTIME FROM DATAEXPORTJOBS ORDER BY JOBNAME")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
