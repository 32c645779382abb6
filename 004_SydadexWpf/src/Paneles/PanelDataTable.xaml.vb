' Shows a given DataTable in a panel window of 900 by 650. The panel is its own data context, so
' the view binds to the DataTable property, and both the accept icon and the cancel button are
' hidden.
Imports System.Windows
Imports Sydadex.Common
Namespace Paneles


    Partial Public Class PanelDataTable
        Inherits PanelBase
        Public ReadOnly Property DataTable As DataTable

        Public Sub New(table As DataTable)
            MyBase.New(Sydadex.Common.Language.Literals.Data)

            InitializeComponent()
            Me.StartSize = New Size(900, 650)
            Me._DataTable = table
            Me.AcceptIconVisible = False
            Me.MostrarBtnCancelar = False
            DataContext = Me
        End Sub

        Public Overloads Shared Sub Show(table As DataTable)
            VentanaBase.MostrarVentana(New PanelDataTable(table))
        End Sub
    End Class
End Namespace
