Namespace Reports
Public Partial Class BotonVisualizacionAvanzada

End Class
End Namespace
