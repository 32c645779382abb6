' Lets the user pick a file or directory location, either on local disk or on a document server,
' and returns it as a location object. The only stored selection is the Localizator text, and
' every command re-parses it through GetLocation into a directory or file location depending on
' IsDirectorySelection. ChangeLocation sends the current value to the disk or server pickers,
' which write their choice back into Localizator. Verificar checks whether the location exists,
' and GuardarCambios refuses to accept text that does not parse. Callers use ShowFile or
' ShowDirectory, which show the panel and return the parsed location, or the default when the
' panel is cancelled.
Imports System.IO
Imports System.Windows
Imports Sydadex.Common
Imports Sydadex.Sql

Namespace Paneles

    Partial Public Class PanelCustomLocation
        Inherits PanelBase
        ''' <summary>
        ''' Raw location text the panel edits; an unparsable value makes GetLocation return Nothing
        ''' rather than failing.
        ''' </summary>
        Public Property Localizator As String

        ''' <summary>
        ''' Options passed in by ShowFile; ShowDirectory passes Nothing, and ValidFileDialogOptions
        ''' then falls back to open-file options.
        ''' </summary>
        Private ReadOnly FileDialogOptions As FileDialogOptions

        ''' <summary>
        ''' Private, so panels are only built through ShowInternal; a Nothing location leaves
        ''' Localizator as Nothing.
        ''' </summary>
        Private Sub New(location As ILocation, isDirectorySelection As Boolean, dialogOptions As FileDialogOptions)
            MyBase.New(Sydadex.Common.Language.Literals.Location)

            InitializeComponent()
            Me.FileDialogOptions = dialogOptions

            _IsDirectorySelection = isDirectorySelection
            Me.Localizator = location?.Localizator


            DataContext = New Clon(Me)

            ' Width starts at 450 and height at the minimum height, and with IsHeightSizable
            ' turned off the height stays at that value.
            Me.StartSize = New Size(450, Me.MinHeight)
            Me.IsHeightSizable = False
            Me.AcceptIconVisible = False
        End Sub

#Region "Bindings"

#Region "If this is a directory or file selection"
        Private _IsDirectorySelection As Boolean
        Public ReadOnly Property IsDirectorySelection As Boolean
            Get
                Return Me._IsDirectorySelection
            End Get
        End Property
#End Region

#Region "Commands"

#Region "Change location"
        Private _ChangeLocationCommand As New Comando(Sub() ChangeLocation())
        Public ReadOnly Property ChangeLocationCommand As Comando
            Get
                Return Me._ChangeLocationCommand
            End Get
        End Property

        Private Sub ChangeLocation()
            Dim l = GetLocation()

            ' A location that is Nothing, is local, or has no document server goes to the disk
            ' pickers; for example, a location whose IsLocal is False and whose FindDocumentServer
            ' returns a server opens the server picker instead.
            If l Is Nothing OrElse l.IsLocal OrElse l.FindDocumentServer Is Nothing Then
                SelectDiskLocation(l)
            Else
                SelectDocumentsServerLocation(l)
            End If
        End Sub
#End Region

#Region "Select disk location"

        Private _SelectDiskLocationCommand As New Comando(Sub() SelectDiskLocation(GetLocation()))
        Public ReadOnly Property SelectDiskLocationCommand As Comando
            Get
                Return Me._SelectDiskLocationCommand
            End Get
        End Property

        ''' <summary>
        ''' GetLocation builds a directory location when IsDirectorySelection is set and a file
        ''' location otherwise, so the ILocation passed down matches the IDirectoryLocation or
        ''' IFileLocation parameter of the picker it reaches.
        ''' </summary>
        Private Sub SelectDiskLocation(location As ILocation)
            If Me.IsDirectorySelection Then
                SelectLocalDirectoryLocation(location)
            Else
                SelectLocalFileLocation(location)
            End If
        End Sub

#End Region

#Region "Select documents server location"

        Private _SelectDocumentsServerLocationCommand As New Comando(Sub() SelectDocumentsServerLocation(GetLocation()))
        Public ReadOnly Property SelectDocumentsServerLocationCommand As Comando
            Get
                Return Me._SelectDocumentsServerLocationCommand
            End Get
        End Property

        Private Sub SelectDocumentsServerLocation(location As ILocation)
            If Me.IsDirectorySelection Then
                SelectDocumentServerDirectoryLocation(location)
            Else
                SelectDocumentServerFileLocation(location)
            End If
        End Sub
#End Region

#Region "Validar que la carpeta es accesible"
        Private _VerificarCommand As New Comando(Sub() Verificar())
        Public ReadOnly Property VerificarCommand As Comando
            Get
                Return Me._VerificarCommand
            End Get
        End Property

        ''' <summary>
        ''' Reports the result in a message box rather than returning it. Both titles are chosen
        ''' before the check, so a False from Exists and an exception thrown by Exists show the same
        ''' error title; the exception is attached in the second case.
        ''' </summary>
        Private Sub Verificar()
            Dim desiredLocation = GetLocation()

            If desiredLocation Is Nothing Then
                UserInteraction.Box(Sydadex.Common.Language.Literals.YouMustSpecifyAValidLocation)
            Else
                Dim titleOk As String = Nothing
                Dim titleError As String = Nothing

                If Me.IsDirectorySelection Then
                    titleOk = Sydadex.Common.Language.Literals.TheSpecifiedDirectoryDoesExists
                    titleError = Sydadex.Common.Language.Literals.TheFolderDoesNotExistsOrIsNotAccessible
                Else
                    titleOk = Sydadex.Common.Language.Literals.TheSpecifiedFileDoesExists
                    titleError = Sydadex.Common.Language.Literals.TheFileDoesNotExistsOrItIsNotAccessible
                End If

                Try
                    Dim title As String = Nothing

                    If desiredLocation.Exists() Then
                        title = titleOk
                    Else
                        title = titleError
                    End If

                    UserInteraction.Box(title)
                Catch ex As Exception
                    UserInteraction.Box(titleError, ex)
                End Try
            End If
        End Sub

#End Region

#Region "Select directory"

        Private Sub SelectLocalDirectoryLocation(defaultLocation As IDirectoryLocation)
            ' The folder picker opens in the current directory when one can be resolved; the ?.
            ' chain leaves InitialDirectory as Nothing when there is no location.
            Dim dialogOptions As New SelectFolderDialogOptions With {
                .InitialDirectory = defaultLocation?.Localizator.TryToDirectoryInfo,
                .CallingWindow = Window.GetWindow(Me)
            }

            Dim result = SelectFolderDialog.SelectFolder(dialogOptions)

            ' A cancelled dialog returns Nothing and leaves the current text as it was.
            If result IsNot Nothing Then
                Me.Localizator = result.FullName
            End If
        End Sub

#End Region
#Region "Select file"
        Private Sub SelectLocalFileLocation(defaultLocation As IFileLocation)
            Dim dialogOptions = ValidFileDialogOptions(defaultLocation)

            Dim f As FileInfo = Nothing

            ' The runtime type of the options decides between a save dialog and an open dialog;
            ' ShowFile callers choose the kind by passing SaveFileDialogOptions.
            If TypeOf dialogOptions Is SaveFileDialogOptions Then
                f = SaveFileDialog.SelectFile(dialogOptions)
            Else
                f = OpenFileDialog.SelectFile(dialogOptions)
            End If

            If f IsNot Nothing Then
                Me.Localizator = f.FullName
            End If
        End Sub

        Private Sub SelectDocumentServerDirectoryLocation(defaultLocation As IDirectoryLocation)
            Me.Localizator = PanelSelectServerLocation.SelectDirectory(defaultLocation)?.Localizator
        End Sub

        ''' <summary>
        ''' Prefills the options from the current file: DefaultFileName becomes its file name and
        ''' InitialDirectory its parent directory, keeping the earlier InitialDirectory when the
        ''' parent cannot be resolved. The options object held by the panel is changed in place, so
        ''' these values remain for later picks.
        ''' </summary>
        Private Function ValidFileDialogOptions(locationFile As IFileLocation) As FileDialogOptions
            Dim dialogOptions = Me.FileDialogOptions

            If dialogOptions Is Nothing Then
                dialogOptions = New OpenFileDialogOptions()
            End If
            If locationFile IsNot Nothing Then
                dialogOptions.DefaultFileName = locationFile.FileName()
                dialogOptions.InitialDirectory = (locationFile.ParentDirectory?.Localizator.TryToDirectoryInfo).IfIsNull(dialogOptions.InitialDirectory)
            End If
            Return dialogOptions
        End Function
        Private Sub SelectDocumentServerFileLocation(defaultLocation As IFileLocation)
            Dim dialogOptions = ValidFileDialogOptions(defaultLocation)
            Dim result As ILocation = Nothing

            If TypeOf dialogOptions Is SaveFileDialogOptions Then
                ' Passes the first configured extension to the server dialog, or Nothing when
                ' Extensions is Nothing or empty.
                result = PanelSelectServerLocation.SaveDialog(defaultLocation, dialogOptions.DefaultFileName, dialogOptions.Extensions?.FirstOrDefault(), True)
            Else
                result = PanelSelectServerLocation.OpenDialog(defaultLocation, dialogOptions.DefaultFileName, dialogOptions.Extensions?.FirstOrDefault(), True)
            End If


            If result IsNot Nothing Then
                Me.Localizator = result.Localizator
            End If
        End Sub
#End Region

#End Region
#End Region

        ''' <summary>
        ''' Parses Localizator into the kind of location this panel selects; Nothing means the text
        ''' could not be parsed, and Verificar and GuardarCambios treat that as invalid.
        ''' </summary>
        Private Function GetLocation() As ILocation
            If Me.IsDirectorySelection Then
                Return Me.Localizator.TryToDirectoryLocation()
            Else
                Return Me.Localizator.TryToFileLocation()
            End If
        End Function

        ''' <summary>
        ''' Only requires the text to parse; whether the location exists is checked by Verificar
        ''' alone.
        ''' </summary>
        Public Overrides Function GuardarCambios() As Boolean
            If GetLocation() Is Nothing Then
                UserInteraction.Box(Sydadex.Common.Language.Literals.YouMustSpecifyAValidLocation)
                Return False
            Else
                Return True
            End If
        End Function

        Public Shared Function ShowFile(defaultValue As IFileLocation, dialogOptions As FileDialogOptions) As IFileLocation
            Return ShowInternal(defaultValue, False, dialogOptions)
        End Function

        Public Shared Function ShowDirectory(defaultValue As IDirectoryLocation) As IDirectoryLocation
            Return ShowInternal(defaultValue, True, Nothing)
        End Function

        ''' <summary>
        ''' When the window is accepted, the location is parsed again from the final text; when it
        ''' is cancelled, the caller gets defaultValue back unchanged, even if it is Nothing.
        ''' </summary>
        Private Shared Function ShowInternal(defaultValue As ILocation, isDirectorySelection As Boolean, dialogOptions As FileDialogOptions) As ILocation
            Dim panel As New PanelCustomLocation(defaultValue, isDirectorySelection, dialogOptions)

            If VentanaBase.MostrarVentana(panel) Then
                Return panel.GetLocation()
            Else
                Return defaultValue
            End If
        End Function
    End Class
End Namespace
