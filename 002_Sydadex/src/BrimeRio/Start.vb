' Entry point that configures a read-only analysis flavor that shows local documents, then starts
' the WPF application as a single instance with the command-line arguments.
Imports Sydadex.Analysis
Imports Sydadex.Common
Imports Sydadex.Wpf

Namespace BrimeRio
Module Start

   Dim _Flavor As New AnalysisFlavor() With {
      .IsReadOnly = True,
      .ShowLocalDocuments = True
      }

   ''' <summary>
   ''' WPF requires the startup thread to use the single-threaded apartment model.
   ''' </summary>
   <STAThread>
   Public Sub Main(params As String())

      Application.Flavor = Flavor
      Global.Sydadex.Wpf.Start.SingleInstance(Of Application)(params)

   End Sub

   Private ReadOnly Property Flavor As AnalysisFlavor
      Get
         Return _Flavor
      End Get
   End Property

End Module
End Namespace
