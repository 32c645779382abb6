Imports DevExpress.Xpf.Docking

Namespace Sydadex.Analysis
Public Module ExtensionesDeBaseLayoutItem
    <Runtime.CompilerServices.Extension()>
    Public Iterator Function Terminals(item As BaseLayoutItem) As IEnumerable(Of LayoutPanel)
        ' Walks groups depth first and yields only the leaves; an empty group yields nothing.
        If TypeOf item Is LayoutGroup Then
            Dim group = DirectCast(item, LayoutGroup)
            For Each child In group.Items
                For Each panelCode In child.Terminals
                    Yield panelCode
                Next
            Next
        Else
            ' Every non-group item must be a LayoutPanel, as DirectCast throws for any other type.
            Yield DirectCast(item, LayoutPanel)
        End If
    End Function
End Module
End Namespace
