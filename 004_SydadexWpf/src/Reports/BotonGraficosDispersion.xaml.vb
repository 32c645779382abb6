' Supplies the single Dispersion super type that decides when this chart button is checked and
' which type it restores.
Imports Sydadex.Common


Namespace Reports
''' <summary>
''' Interaction logic for BotonGraficosDispersion.xaml
''' </summary>
Public Partial Class BotonGraficosDispersion

    Protected Overrides ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)
        Get
            Return {PanelSuperType.Dispersion}
        End Get
    End Property

End Class

End Namespace
