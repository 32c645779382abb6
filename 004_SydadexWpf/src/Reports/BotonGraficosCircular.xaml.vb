' Supplies the single Circle super type that decides when this chart button is checked and which
' type it restores.
Imports Sydadex.Common

Namespace Reports
''' <summary>
''' Interaction logic for BotonGraficosCircular.xaml
''' </summary>
Public Partial Class BotonGraficosCircular

    Protected Overrides ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)
        Get
            Return {PanelSuperType.Circle}
        End Get
    End Property

End Class

End Namespace
