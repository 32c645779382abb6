' Acts as the WPF application object for the analysis front end. A shared constructor registers
' panel modules and view-model factories once. Startup merges resource dictionaries and arms a
' file watcher, and each main window goes through RegisterMainWindow so the list can track it.
' Activation keeps the base MainWindow pointing at the last active window, and closing reaches the
' base close logic only when the list empties. A Deleted event on the lock file is passed to the
' dispatcher, where pending launch requests are read, opened or activated as windows, and the file
' is saved and unlocked.
Imports Sydadex.Common
Imports Sydadex.Sql
Imports Sydadex.Wpf
Imports Sydadex.Wpf.InstanceAttempt
Imports Sydadex.Wpf.Paneles
Imports Sydadex.Wpf.Reports
Imports DevExpress.Xaml
Imports DevExpress.Xpf.Core
Imports System.Windows
Imports System.Windows.Media

Namespace Sydadex.Analysis
Partial Public Class Application
    Inherits SydadexApplication

    Private Const CustomPaletteName As String = "CustomPalette"

    ''' <summary>
    ''' Created disabled; OnStartup sets its path and filter before turning events on, and its
    ''' Deleted event drives OnNewInstanceAttempt.
    ''' </summary>
    Private WithEvents NewInstanceAttemptsFileWatcher As New IO.FileSystemWatcher With {.EnableRaisingEvents = False}
    ''' <summary>
    ''' Holds windows added by RegisterMainWindow in creation order; entries leave only in
    ''' OnMainWindowClosed.
    ''' </summary>
    Private MainWindowList As New List(Of View.MainWindow)

    ''' <summary>
    ''' Runs once, before the class is first used, so these registrations exist before any window is
    ''' built.
    ''' </summary>
    Shared Sub New()
        PanelColumnProperties.RegisterModule(New PanelModuleLoader(Of PanelColumnPropertiesModuleOptions)(VistasPropiedadesColumna.Formato, Function(options) New View.PanelSydadexColumnStyleModule(options.Column)))
        ' The extra lambda returns True only when options and its Query are both non-null.
        PanelColumnProperties.RegisterModule(New PanelModuleLoader(Of PanelColumnPropertiesModuleOptions)(VistasPropiedadesColumna.Entrada, Function(options) New View.PanelColumnDataInputModule(options.Column), Function(options) options?.Query IsNot Nothing))
        PanelGlobalOptions.RegisterModule(New PanelModuleLoader(Of PanelModuleOptions)(
            "Appearance", Function(options) New View.PanelGlobalOptionsAppearanceModule(options)) With {
                .DisplayIndex = 3})
        ExtensionesDeSaveable.RegisterCustomSaveAsInDocumentServer(Of Common.Dashboard)(Function(a As Common.Dashboard) View.PanelSaveReportInDocumentServer.SaveDashboardInDocumentServer(a))
        MetodosColumnas.RegisterViewModelsConstructor(Function(collection As QueryColumnCollection) New View.AnalysisQueryColumnViewModelCollection(collection))
        RecentCatalog.LoadPreferedCatalogLanguages()
    End Sub


    Public Overrides ReadOnly Property IsAnyDocumentOpened As Boolean
        Get
            ' False when no windows are tracked.
            Return MainWindowList.Any(Function(mw) mw.IsAnyDocumentOpened)
        End Get
    End Property

    Public Overrides ReadOnly Property ThemePaleteName As String
        Get
            If EntryAssembly.IsBrimeRio And False Then
                Return CustomPaletteName
            Else
                Return PredefinedThemePalettes.Brickwork.Name
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a palette from five fixed colours, derives a theme from Office2019White with it, and
    ''' registers that theme before the base loading runs.
    ''' </summary>
    Protected Overrides Sub InitialLoadTheme()

        Dim pal As New ThemePalette(CustomPaletteName)
        Dim cro_viewer_dark_yellow As Object = ColorConverter.ConvertFromString("#FFdba33b")
        Dim cro_viewer_yellow As Object = ColorConverter.ConvertFromString("#FFb0822e")
        Dim cro_viewer_dark_brown As Object = ColorConverter.ConvertFromString("#FF70541e")
        Dim office_selection_yellow As Object = ColorConverter.ConvertFromString("#FFfccf79")
        Dim office_hover_orange As Object = ColorConverter.ConvertFromString("#FFfce3b3")
        With pal
            'Menu de la ventana con los botones, etc
            .SetColor("Backstage.Window.Background",
                      cro_viewer_dark_yellow)

            'Foco sobre los boxedit, etc
            .SetColor("Focused",
                      cro_viewer_dark_yellow)

            'Hower en los selectors
            ' Necesitamos que se quede el color dark_valor
            .SetColor("HoverForeground",
                      cro_viewer_dark_yellow)

            'Menu flotante de la vista
            .SetColor("Backstage.Delimiter",
                      cro_viewer_yellow)
            .SetColor("Backstage.HoverBackground",
                      cro_viewer_yellow)

            'Botones circulares de Archivo
            '' Positivos ok, cancel
            .SetColor("Backstage.Button.Background",
                      cro_viewer_dark_brown)

            'Fondos de editors
            .SetColor("Backstage.Editor.Background",
                      cro_viewer_dark_brown)

            'Fondos de la ventana
            .SetColor("Backstage.Wiondow.Background",
                      cro_viewer_dark_brown)
            .SetColor("Backstage.SelectionBackground",
                      cro_viewer_dark_brown)

            'Coloreo de la seleccion
            'Menu activado
            .SetColor("SelectionBackground",
                      office_selection_yellow)
            .SetColor("SelectionBorder",
                      office_selection_yellow)
            'Menus no activado
            .SetColor("HoverBackground",
                      office_hover_orange)
            .SetColor("HoverBorder",
                      office_hover_orange)

        End With
        Theme.RegisterTheme(Theme.CreateTheme(pal, Theme.Office2019White))
        MyBase.InitialLoadTheme()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no tracked window is active, for example while another program has
    ''' focus.
    ''' </summary>
    Public Function CurrentMainWindow() As View.MainWindow
        Return MainWindowList.
               Where(Function(win) win.IsActive).
               FirstOrDefault()
    End Function

    Public Overrides Function GetDocumentInfo() As DocumentInfo
        Return CurrentMainWindow?.GetDocumentInfo()
    End Function

    ''' <summary>
    ''' Keeps the base MainWindow on the most recently activated window; the identity check skips
    ''' reassigning the same one.
    ''' </summary>
    Private Sub CambiarMainWindow(mw As Window)
        If Not Me.MainWindow Is mw Then
            Me.MainWindow = mw
        End If
    End Sub

    Public Function NewMainWindow(filename As String) As View.MainWindow
        Dim w As New View.MainWindow(filename)
        RegisterMainWindow(w)
        Return w
    End Function

    ''' <summary>
    ''' Only windows registered after the first get the Closed handler here, while every window gets
    ''' Activated.
    ''' </summary>
    Private Sub RegisterMainWindow(w As View.MainWindow)
        If MainWindowList.Count <> 0 Then
            AddHandler w.Closed, AddressOf OnMainWindowClosed
        End If
        AddHandler w.Activated, AddressOf OnMainWindowActivated
        MainWindowList.Add(w)
    End Sub

    ''' <summary>
    ''' When a tracked window already has this path, it is brought forward and no new window is
    ''' created.
    ''' </summary>
    Public Sub AbrirNuevaMainWindow(filename As String)
        If Not ActivaWindowExistente(filename) Then
            NewMainWindow(filename).Show()
        End If
    End Sub

    Public Sub AbrirNuevaMainWindow(dashboard As Common.Dashboard)
        Dim w As New View.MainWindow(dashboard)
        RegisterMainWindow(w)
        ' Show is queued on the dispatcher at Render priority; unlike the filename overload, there
        ' is no check for an already open window.
        Dispatcher.BeginInvoke(Sub() w.Show(), Windows.Threading.DispatcherPriority.Render)
    End Sub

    ''' <summary>
    ''' Skips windows with no OpenedPath; the first match is activated and True returned, otherwise
    ''' False with no side effect.
    ''' </summary>
    Public Function ActivaWindowExistente(localizator As String) As Boolean
        Dim win = MainWindowList.
                  Where(Function(w) w.OpenedPath IsNot Nothing AndAlso w.OpenedPath.Localizator = localizator).
                  FirstOrDefault
        If win IsNot Nothing Then
            win.Activate()
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub OnMainWindowActivated(sender As Object, e As EventArgs)
        CambiarMainWindow(sender)
    End Sub

    ''' <summary>
    ''' Closing the second of two windows leaves one tracked and does nothing more; the base
    ''' handling runs only for the last.
    ''' </summary>
    Protected Overrides Sub OnMainWindowClosed(sender As Object, e As EventArgs)
        Dim w = DirectCast(sender, View.MainWindow)
        MainWindowList.Remove(w)
        RemoveHandler w.Activated, AddressOf OnMainWindowActivated
        If MainWindowList.Count = 0 Then
            MyBase.OnMainWindowClosed(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Resources are merged after base startup, and the watcher sees only file-name changes and is
    ''' enabled after its path and filter are set.
    ''' </summary>
    Protected Overrides Sub OnStartup(e As StartupEventArgs)
        MyBase.OnStartup(e)
        LoadResources()
        NewInstanceAttemptsFileWatcher.Filter = InstanceAttempt.LockFile.Name
        NewInstanceAttemptsFileWatcher.Path = InstanceAttempt.LockFile.DirectoryName
        NewInstanceAttemptsFileWatcher.NotifyFilter = IO.NotifyFilters.FileName
        NewInstanceAttemptsFileWatcher.EnableRaisingEvents = True
    End Sub

    ''' <summary>
    ''' The second URI uses this assembly's name, so it resolves in whichever assembly contains
    ''' Application.
    ''' </summary>
    Friend Shared Function AppResources() As IEnumerable(Of ResourceDictionary)
        Return {
            New ResourceDictionary() With {
                .Source = New Uri("pack://application:,,,/SydadexWpf;component/Themes/ChartPredefinedPaletteTemplate.xaml")},
            New ResourceDictionary() With {
                .Source = New Uri(String.Format("pack://application:,,,/{0};component/View/Themes/PanelResources.xaml", GetType(Application).Assembly.AssemblyName))}
            }
    End Function

    Friend Sub LoadResources()
        ' Merged in order, so keys in the panel resources take precedence over the chart palette
        ' template.
        AppResources.ForEach(Sub(res) Resources.MergedDictionaries.Add(res))
    End Sub

    ''' <summary>
    ''' GetCommandLineArgs puts the executable at index 0, so one file argument opens that file and
    ''' no arguments passes Nothing.
    ''' </summary>
    Public Overrides Function NewMainWindow() As Window
        Dim fileName As String = Nothing
        Dim commandLineArgs = Environment.GetCommandLineArgs().EmptyIfNull()
        If commandLineArgs.Count > 1 Then
            fileName = commandLineArgs.ElementAt(1)
        End If
        Return NewMainWindow(fileName)
    End Function

    Public Overrides Function Icono() As Media.ImageSource
        Dim path = String.Format("pack://application:,,,/{0};component/Resources/", GetType(Application).Assembly.AssemblyName)
        Dim name As String = Nothing
        If EntryAssembly.IsBrimeRio Then
            name = "brimerio.ico"
        Else
            name = "sydadex_rojo.ico"
        End If
        Return Recursos.CreateBitmapFrame(String.Format("{0}{1}", path, name))
    End Function

    ''' <summary>
    ''' True only while SaveAndUnlockFile runs, so Deleted events raised during that call return at
    ''' once.
    ''' </summary>
    Private UnlockingFile As Boolean = False

    ''' <summary>
    ''' The watcher raises this off the UI thread, so the work is queued on the dispatcher.
    ''' </summary>
    Private Sub OnNewInstanceAttempt() Handles NewInstanceAttemptsFileWatcher.Deleted
        If UnlockingFile Then
            Exit Sub
        End If

        Dispatcher.BeginInvoke(
            Sub()
                Dim ficherosIntentosNuevo = LockFileAndRead()
                ' With no pending requests nothing opens, but the file is still saved and unlocked
                ' below.
                If ficherosIntentosNuevo.IsNullOrEmpty() Then
                Else
                    'Mostrar el ya existente documento en foreground
                    'Activar documentos que ya esten abiertos
                    'Y en el caso de que haya alguno que no pueda ser activado
                    'porque no existe ventana, volver a abrirlo
                    Try
                        ' Failure to bring the process forward is swallowed so the requested files
                        ' still open.
                        AppActivate(Diagnostics.Process.GetCurrentProcess().Id)
                    Catch
                    End Try
                    ' A ToList copy lets each request be removed from the original mid-loop;
                    ' requests without parameters are removed unopened, and only the first
                    ' parameter is used.
                    For Each ficheroIntentoNuevo In ficherosIntentosNuevo.ToList()
                        If ficheroIntentoNuevo.Parameters.EmptyIfNull().Count <> 0 Then
                            AbrirNuevaMainWindow(ficheroIntentoNuevo.Parameters.First())
                        End If
                        ficherosIntentosNuevo.Remove(ficheroIntentoNuevo)
                    Next
                End If
                UnlockingFile = True
                SaveAndUnlockFile()
                UnlockingFile = False
            End Sub)
    End Sub


    Public Overrides Function GetSplashScreenOptions() As SplashScreenOptions
        ' Nothing leaves the default splash image in place.
        If EntryAssembly.IsBrimeRio Then
            Return New SplashScreenOptions() With {
                .OverrideImagePath = String.Format(
                "pack://application:,,,/{0};component/Resources/splash_screen_viewer.png",
                Me.GetType().Assembly.AssemblyName)}
        Else
            Return Nothing
        End If
    End Function

    Private Sub Application_LoadCompleted(sender As Object, e As Navigation.NavigationEventArgs) Handles Me.LoadCompleted
        Sydadex.Sql.SessionInformation.Add(Language.Literals.ApplicationLoadCompleted)
    End Sub

    ''' <remarks>Inicializa los perfiles de usuario de la aplicación como clase Models.AnalysisUserProperties.
    ''' Debe ser reemplazado en iplementaciones que usen otro modelo.
    ''' </remarks>
    Protected Overrides Function ReadUserProperties() As IUserProperties(Of RecentFile)
        Return Models.AnalysisUserProperties.Current
    End Function
End Class
End Namespace
