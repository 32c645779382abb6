' Supplies the single Line super type that decides when this chart button is checked and which
' type it restores.
Imports Sydadex.Common


Namespace Reports
''' <summary>
''' Interaction logic for BotonGraficosLineas.xaml
''' </summary>
Public Partial Class BotonGraficosLineas
    Protected Overrides ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)
        Get
            Return {PanelSuperType.Line}
        End Get
    End Property


End Class

End Namespace
