' Plain set of settings for a statistics panel: the source table, engine context, table name,
' query text and a statistics table. The panel opens on the Statistics view unless InitialView is
' changed.
Imports Sydadex.Common
Namespace Paneles
    Public Class PanelDataTableStatisticsOptions

        Public Property SourceDataTable As DataTable
        Public Property EngineContext As EngineContext
        Public Property TableName As String
        Public Property SydadexSql As String
        Public Property StatisticsDataTable As DataTable
        Public Property InitialView As PanelDataTableStatisticsViews = PanelDataTableStatisticsViews.Statistics

    End Class

End Namespace
