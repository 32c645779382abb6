' Lets a dashboard switch catalog through a selection dialog preset with its current definition
' and GUID; only a True dialog result replaces both definition and catalog.
Imports Sydadex.Wpf.Paneles
Imports Sydadex.Wpf.Reports

Namespace Sydadex.Analysis
Public Module ExtensionesDeReport
    <Runtime.CompilerServices.Extension()>
    Public Sub ChangeCatalog(dashboard As Common.Dashboard)
        Dim configurarOrigenDatos As New PanelSeleccionCatalogo(dashboard.CatalogDefinition, dashboard.CatalogGuid)
        If VentanaBase.MostrarVentana(configurarOrigenDatos) Then
            dashboard.CatalogDefinition = configurarOrigenDatos.CatalogDefinitionSeleccionado
            dashboard.Catalogo = configurarOrigenDatos.Catalog
        End If
    End Sub
End Module
End Namespace
