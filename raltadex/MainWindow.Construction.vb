Imports VB = Microsoft.VisualBasic
Imports System.Configuration
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows
Imports VideoOverlay

Partial Public Class MainWindow
    Inherits System.Windows.Forms.Form
    Implements Application.Observer

#Region "Attributs"
#End Region

#Region " Methodes "


    ''' <summary>
    ''' Expects arguments to hold at least one element, because arguments(0) is read without a
    ''' length check; an empty string there means no project is loaded. fp stays open through the
    ''' whole build and is closed before the constructor returns.
    ''' </summary>
    Public Sub New(ByRef fp As FirstProgress, ByVal arguments() As String)
        MyBase.New()

        ' Initialisation de la barre de progressions
        With fp
            .ProgressBar1.Value = 0
            ' A local reader is needed because mAppConfiguration is only created further down.
            ' Every GetValue call throws if its key is missing from the configuration file, which
            ' stops the window from being built.
            Dim ar As New AppSettingsReader
            .StatusLabel.Text = ar.GetValue("mLoadProgressBar.StatusLabel.State1.Text", GetType(System.String))

            ' Positionnement de l'observation pour la mise à jour de l'etat de l'application'
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.LayoutSettings, Me)
            ' Me is registered as the observer for six item types before InitializeComponent has
            ' created any controls.
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.VideoSettings, Me)
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.PublicationSettings, Me)
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.Events, Me)
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.Menu1, Me)
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.Progress, Me)

            .StatusLabel.Text = ar.GetValue("mLoadProgressBar.StatusLabel.State2.Text", GetType(System.String))
            .ProgressBar1.Value = 10

            ' Nécessaire pour l'initialisation du Designer Windows
            InitializeComponent()

            ' The progress values only ever increase (0, 10, 40, 75, 90, 100), and each step pairs
            ' with the next StatusLabel.State key.
            .ProgressBar1.Value = 40
            .StatusLabel.Text = ar.GetValue("mLoadProgressBar.StatusLabel.State3.Text", GetType(System.String))

            ' Création de objets
            mDestinationDialog = New DestinationDialog()
            ' Ajout de l'objet e l'etat pour l'interface graphique
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.PublicationServerSettings, mDestinationDialog)

            ' Each dialog is created once here and registered with the application state under its
            ' own item type.
            mEventChooser = New EventChooser()
            ' Ajout de l'objet e l'etat pour l'interface graphique
            Application.ApplicationProxy.GetInstance().ApplicationState.AddItemState(Application.ApplicationState.ItemType.EventChooser, mEventChooser)


            .ProgressBar1.Value = 75
            .StatusLabel.Text = ar.GetValue("mLoadProgressBar.StatusLabel.State4.Text", GetType(System.String))

            ' Placement de l'application dans le bon état
            UpdateItem(Application.ApplicationState.ItemType.Menu1)


            ' Création de l'objet designeant le repertoire temporaire
            mDirectoryChooser = New FolderBrowserDialog
            ' Création de l'objet contenant le fichier de configuration
            mAppConfiguration = New System.Configuration.AppSettingsReader

            ' Initialisation
            Initializations()

            .ProgressBar1.Value = 90
            .StatusLabel.Text = ar.GetValue("mLoadProgressBar.StatusLabel.State5.Text", GetType(System.String))

            ' permet de resizer les images
            Application.ApplicationProxy.GetInstance().ImageEventsDoResize = True

            ' Positionne le Helix Producer Plugin dans l'ApplicationProxy
            Application.ApplicationProxy.GetInstance().SetProducer(AxHelixProducer1)

            ' Positionner l'état de l'interface
            setLayoutState()

            ' Chargement du projet lorsqu'indiqué en parametre
            If (arguments(0) <> "") Then
                ' The status text is the State6 label, then the project path, then the "etc.Text"
                ' value, joined in that order.
                .StatusLabel.Text = ar.GetValue("mLoadProgressBar.StatusLabel.State6.Text", GetType(System.String)) & arguments(0) & ar.GetValue("etc.Text", GetType(System.String))
                ' The project is loaded only after the producer has been handed to the proxy and
                ' the layout state has been set. Its errors are shown as File > Open shows them.
                Try
                    Application.ApplicationProxy.GetInstance().LoadProject(arguments(0))
                Catch ex As Exceptions.FileMissingException
                    MsgBox(ar.GetValue("MissingFiles.Text", GetType(String)) & ": " & vbNewLine & ex.Message)
                Catch
                    MsgBox(ar.GetValue("LoadError.Text", GetType(String)))
                End Try
            End If

            ' The progress window is closed here, so focus moves to this window with Me.Select
            ' after the With block.
            .ProgressBar1.Value = 100
            ' Fermeture de la barre de progression apres le traitement
            fp.Close()
        End With

        Me.Select()

    End Sub

    ''' <summary>
    ''' The designer components are released only when disposing is True, while the base Dispose is
    ''' always called.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Windows Form Designer generated code "

#Region "Composant"

#End Region

#End Region

End Class
