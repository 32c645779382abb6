' Flattens a docking layout tree depth-first into its leaf panels, recursing through each
' LayoutGroup's Items in order; any other item is cast straight to LayoutPanel.
Imports DevExpress.Xpf.Docking

Namespace Sydadex.Analysis
Public Module ExtensionesDeBaseLayoutItem
    <Runtime.CompilerServices.Extension()>
    Public Iterator Function Terminals(item As BaseLayoutItem) As IEnumerable(Of LayoutPanel)
        If TypeOf item Is LayoutGroup Then
            For Each child In DirectCast(item, LayoutGroup).Items
                For Each panel In child.Terminals
                    Yield panel
                Next
            Next
        Else
            Yield DirectCast(item, LayoutPanel)
        End If
    End Function
End Module
End Namespace
