' Supplies the Table super type, so this button is checked only for table panel types.
Imports Sydadex.Common

Namespace Reports
Public Partial Class BotonTablas

    Protected Overrides ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)
        Get
            Return {PanelSuperType.Table}
        End Get
    End Property

End Class

End Namespace
