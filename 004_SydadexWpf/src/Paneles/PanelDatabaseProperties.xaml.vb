' Holds the bound state of a database properties panel: the selected view, three lists of name and
' value rows, and a table of extended properties. A shared entry point builds the panel from a
' data source and shows it as a dialog.
Option Explicit On
Option Infer Off
Imports Sydadex.Common
Imports Sydadex.Sql
Imports System

Namespace Paneles

    Partial Public Class PanelDatabaseProperties
        Inherits PanelBase

#Region "Objetos bindeados"

        Public Overloads Shared Sub ShowDialog(ds As IDataSource)
            ExtensionesDePanelBase.ShowDialog(New PanelDatabaseProperties(ds))
        End Sub

        Public Property SelectedView As PanelDatabasePropertiesViews
        Public Property GeneralProperties As IEnumerable(Of ServerPropertyViewModel)
        Public Property ServerProperties As IEnumerable(Of ServerPropertyViewModel)
        Public Property DatabaseProperties As IEnumerable(Of ServerPropertyViewModel)
        Public Property DataTableExtendedProperties As DataTable

        Public Class ServerPropertyViewModel
            Public ReadOnly Property Name As String
            Public ReadOnly Property DisplayName As String
            Public ReadOnly Property Value As Object

            Public Sub New(name As String, value As Object)
                Me.New(name, Nothing, value)
            End Sub

            Public Sub New(name As String, displayName As String, value As Object)
                Me.Name = name
                ' When no display name is given, the name passed through NormalizarLiteral is used
                ' instead, so every row has a label to show.
                Me.DisplayName = displayName.IfIsNull(Function() name.NormalizarLiteral())
                Me.Value = value
            End Sub
        End Class

#End Region

    End Class
End Namespace
