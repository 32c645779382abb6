' Supplies the single Area super type that decides when this chart button is checked and which
' type it restores.
Imports Sydadex.Common

Namespace Reports
    ''' <summary>
    ''' Interaction logic for BotonGraficosAreas.xaml
    ''' </summary>
Partial Public Class BotonGraficosAreas

    Protected Overrides ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)
        Get
            Return {PanelSuperType.Area}
        End Get
    End Property

End Class

End Namespace
