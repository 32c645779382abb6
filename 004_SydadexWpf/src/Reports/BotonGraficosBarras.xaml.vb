Imports Sydadex.Common

Namespace Reports
''' <summary>
''' Interaction logic for BotonGraficosBarras.xaml
''' </summary>
Public Partial Class BotonGraficosBarras
    Protected Overrides ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)
        Get
            ' Only bar types check this button, and Bar supplies its default type.
            Return {PanelSuperType.Bar}
        End Get
    End Property

End Class

End Namespace
