Public Class splash
	Inherits FlatRedBall.Screens.Screen
    Dim tool As New tools
    Dim splashScene As FlatRedBall.Scene
    Dim intro As Microsoft.Xna.Framework.Audio.SoundEffect
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#Region "Methods"

    Public Sub New()
        MyBase.New("splash")

    End Sub

    Public Overrides Sub Initialize(ByVal addToManagers As Boolean)

        ' Go through every file and load it.  Files that are already loaded
        ' are ignored by the LoadStaticContent call below.
        LoadStaticContent(ContentManagerName)


        'Initialize the instance
        PostInitialize()

        MyBase.Initialize(addToManagers)

        If addToManagers Then
            Me.AddToManagers()
        End If
    End Sub

    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()
        AddToManagersBottomUp()

        ' Loads the scene and sound only when added to managers; CustomActivity relies on the
        ' intro sound being loaded.
        Me.CustomInitialize()

    End Sub

    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not IsPaused Then
        Else
        End If

        MyBase.Activity(firstTimeCalled)

        ' Custom logic is skipped once activity is finished, so it stops running while the screen
        ' is leaving.
        If Not IsActivityFinished Then
            CustomActivity(firstTimeCalled)
        End If

    End Sub

    Public Overrides Sub Destroy()

        MyBase.Destroy()

        CustomDestroy()


    End Sub

    Public Overridable Sub PostInitialize()
        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True
        ' We want to set this to true so that objects are not automatically
        ' added to the ShapeManager when the Visible property is set to true.
        ' Having it as true means that a lot of unnecessary Shapes aren't added
        ' to the ShapeManager that never get removed.


        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd

    End Sub

    Public Overridable Sub AddToManagersBottomUp()

    End Sub

    Public Overridable Sub ConvertToManuallyUpdated()

    End Sub

    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)
        ' Loading with the global content manager is allowed any number of times, but any later
        ' non-global load throws.
        If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If
        CustomLoadStaticContent(contentManagerName)
    End Sub

    <System.Obsolete("Use GetFile instead")>
    Public Overloads Shared Function GetStaticMember(ByVal memberName As String) As Object
        Return Nothing
    End Function

    Public Shared Function GetFile(ByVal memberName As String) As Object
        Return Nothing
    End Function


    Private Function GetMember(ByVal memberName As String) As Object
        Return Nothing
    End Function

#Region "Custom Game Methods"

#End Region
#End Region

    Private Sub CustomInitialize()
        splashScene = tool.loadScene("Content\\levels\\splash.scnx", ContentManagerName)
        intro = tool.loadSoundEffect("levels\\FWintro")
        ' Initialize any custom variables


    End Sub

    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        ' These starting values are rewritten on every frame this screen runs, so any change made
        ' to them elsewhere is overwritten until the screen leaves.
        globalVariables.currentship = 1
        globalVariables.speed = 1
        globalVariables.armor = 0
        globalVariables.cash = 10
        globalVariables.level = 1
        ' Plays the intro only on the screen's first frame; later frames never start it again.
        If firstTimeCalled Then
            intro.Play()

        End If
        ' Leaves after more than 5 seconds of TimeManager time, removing the splash scene before
        ' switching to the menu screen.
        If (FlatRedBall.TimeManager.CurrentTime > 5) Then
        FlatRedBall.SpriteManager.RemoveScene(splashScene, True)
            MoveToScreen(GetType(menu).FullName)
        End If


    End Sub

    Private Sub CustomDestroy()


    End Sub

    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

End Class
