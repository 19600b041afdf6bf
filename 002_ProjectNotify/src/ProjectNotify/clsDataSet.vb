Namespace ProjectNotify
''' <summary>
''' The tables the service pushes (PushData/PushStatus), one member each. BindData replaces them
''' with the service's tables; until then each is empty with the columns the form reads.
''' </summary>
Public Class clsDataSet
    ''' <summary>
    ''' Field initializers run for each new instance, so every clsDataSet starts with its own set of
    ''' empty tables. The string given to each table becomes its TableName.
    ''' </summary>
    Public status As DataTable = CatalogTable("STATUS")
    Public main_dt As DataTable = CatalogTable("MAIN")
    Public cat_local As DataTable = CatalogTable("CAT_LOCAL")
    Public cat_remote As DataTable = CatalogTable("CAT_REMOTE")
    Public ent_local As DataTable = EnterpriseTable("ENT_LOCAL")
    Public ent_remote As DataTable = EnterpriseTable("ENT_REMOTE")
    Public data_local As DataTable = CatalogTable("DATA_LOCAL")
    Public data_remote As DataTable = CatalogTable("DATA_REMOTE")
    Public data_updates As DataTable = CatalogTable("DATA_UPDATES")
    Public cat_updates As DataTable = CatalogTable("CAT_UPDATES")

    Private Shared Function CatalogTable(name As String) As DataTable
        Dim dt As New DataTable(name)
        ' Only checkbox is typed Boolean, which lets Select("checkbox=True") compare booleans.
        ' Columns added by name alone default to String.
        dt.Columns.Add("checkbox", GetType(Boolean))
        ' The column names match what frmMain reads, such as CAT_ID, ENT_ID, CAT_NAME, ENT_NAME
        ' and status.
        For Each col As String In {"CAT_ID", "ENT_ID", "CAT_NAME", "ORIGIN_CAT_ID", "VER", "CAT_CODE", "ENT_CODE", "ENT_NAME",
                                   "START_DATE", "END_DATE", "DISABLE", "PROGRESS", "status", "downloadspeed"}
            dt.Columns.Add(col)
        Next
        Return dt
    End Function

    Private Shared Function EnterpriseTable(name As String) As DataTable
        Dim dt As New DataTable(name)
        ' Enterprise tables have the ID, ENT_NAME and ENT_CODE text columns that
        ' frmEnterpriseExceptions reads.
        For Each col As String In {"ID", "ENT_NAME", "ENT_CODE"}
            dt.Columns.Add(col)
        Next
        ' The five Has flags are typed Boolean, and the enterprise tables have no checkbox column.
        For Each col As String In {"HasSymbols", "HasFiles", "HasLayers", "HasSwatches", "HasMaterials"}
            dt.Columns.Add(col, GetType(Boolean))
        Next
        Return dt
    End Function
End Class
End Namespace
