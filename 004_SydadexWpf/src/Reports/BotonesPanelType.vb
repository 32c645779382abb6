' A DevExpress split-check bar button bound to a panel type, where each subclass declares the
' super types it stands for. Each change to the PanelType dependency property runs
' PanelType_Changed, which recomputes IsChecked. When the new type falls within this button's
' super types, it also remembers the type and shows that type's image. Command restores the
' remembered type, or the default for the first super type if none was remembered.
' CambiarPanelTypeCommand instead sets whatever panel type it is given.
Imports System.ComponentModel
Imports System.Windows
Imports DevExpress.Xpf.Bars
Imports Sydadex
Imports Sydadex.Common
Imports System.Collections.Generic

Namespace Reports
Public MustInherit Class BotonesPanelType
    Inherits BarSplitCheckItem


    Public Shared ReadOnly PanelTypeProperty As DependencyProperty = DependencyProperty.Register("PanelType", GetType(PanelType), GetType(BotonesPanelType), New FrameworkPropertyMetadata(AddressOf PanelType_Changed))
    ''' <summary>
    ''' Stays Nothing until a type of this button's super types is set; until then PreviousPanelType
    ''' falls back to a default.
    ''' </summary>
    Private _PreviousPanelType As Nullable(Of PanelType) = Nothing

    Protected MustOverride ReadOnly Property SuperTypes As IEnumerable(Of PanelSuperType)

    Public ReadOnly Property PreviousPanelType As PanelType
        Get
            If Not _PreviousPanelType.HasValue Then
                ' For example, a bars button that never held a bar type yields the default for
                ' PanelSuperType.Bar; an empty SuperTypes would make First throw.
                Return Sydadex.Common.ExtensionesDePanelType.DefaultPanelType(SuperTypes.First)
            End If

            Return _PreviousPanelType.Value
        End Get
    End Property

    Public Sub New()

        CambiarPanelTypeCommand = New Comando(Sub(x) CambiarPanelType(x))

        ' Runs before any PanelType is set, so the initial checked state reflects the property's
        ' default value.
        ComprobarChecked()

        Me.Command = New Comando(AddressOf SetPreviousPanelType)

    End Sub

    Public Property PanelType As PanelType
        Get
            Return CType(GetValue(PanelTypeProperty), PanelType)
        End Get
        Set(ByVal value As PanelType)
            SetValue(PanelTypeProperty, value)
        End Set
    End Property


    Private Shared Sub PanelType_Changed(obj As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim btn = DirectCast(obj, BotonesPanelType)
        btn.ComprobarChecked()
        ' Types belonging to other buttons are not remembered, so this button keeps its last own
        ' choice and glyph when another button takes over.
        If btn.Seleccionado Then
            btn._PreviousPanelType = btn.PanelType
            btn.LargeGlyph = ExtensionesDePanelType.Image(btn.PanelType)
        End If
    End Sub


    Private Sub ComprobarChecked()
        Me.IsChecked = Seleccionado
    End Sub

    Private ReadOnly Property Seleccionado As Boolean
        Get
            Return SuperTypes.Contains(PanelType.SuperType)
        End Get
    End Property

    Private _CambiarPanelTypeCommand As Comando
    Public Property CambiarPanelTypeCommand As Comando
        Get
            Return _CambiarPanelTypeCommand
        End Get
        Set(value As Comando)
            _CambiarPanelTypeCommand = value
        End Set
    End Property

    Private Sub CambiarPanelType(newPanelType As PanelType)
        Me.PanelType = newPanelType
    End Sub

    Private Sub SetPreviousPanelType()
        Me.PanelType = PreviousPanelType
    End Sub
End Class

End Namespace
