''' <summary>
''' A FlatRedBall help screen that loads a scene with its sprites, texts and two shot sounds, then
''' reacts to the mouse each frame. Initialize runs the static content check and then AddToManagers,
''' which calls CustomInitialize after the base registration, so content exists before any frame
''' runs. Activity calls CustomActivity, which plays one of the two shots at random on a left click
''' and keeps the cursor sprite on the mouse. Clicking the next button removes the scene, every
''' sprite and both texts, then moves to the help2 screen.
''' </summary>
Public Class help

    Inherits Screen
    Private tool As New tools
    Private helpScene As FlatRedBall.Scene
    Private nextbutton As FlatRedBall.Sprite
    Private cursor As FlatRedBall.Sprite
    Private arrow As FlatRedBall.Sprite
    Private arrow1 As FlatRedBall.Sprite
    Private background As FlatRedBall.Sprite
    Private spacebar As FlatRedBall.Sprite
    Private msg1 As FlatRedBall.Graphics.Text
    Private msg2 As FlatRedBall.Graphics.Text
    Private arrowbutton1 As FlatRedBall.Sprite
    Private arrowbutton2 As FlatRedBall.Sprite
    Private shot1 As Microsoft.Xna.Framework.Audio.SoundEffect
    Private shot2 As Microsoft.Xna.Framework.Audio.SoundEffect
    ''' <summary>
    ''' Set again every frame to 1 or 2, which picks the shot sound for a click.
    ''' </summary>
    Private shot As Integer
    Public Sub New()

        MyBase.New("help")

    End Sub

    ''' <summary>
    ''' Content is only created when shouldAddToManagers is True; with False the sprite and sound
    ''' fields stay Nothing.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)

        LoadStaticContent(ContentManagerName)

        PostInitialize()
        MyBase.Initialize(shouldAddToManagers)

        If (shouldAddToManagers) Then
            AddToManagers()
        End If

    End Sub

    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()
        AddToManagersBottomUp()

        CustomInitialize()

    End Sub

    ''' <summary>
    ''' The base Activity runs first, and CustomActivity runs only while IsActivityFinished is
    ''' False.
    ''' </summary>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not IsPaused Then

        End If
        MyBase.Activity(firstTimeCalled)

        If Not IsActivityFinished Then
            CustomActivity(firstTimeCalled)

        End If


    End Sub

    Public Overrides Sub Destroy()
        MyBase.Destroy()
        CustomDestroy()


    End Sub

    ''' <summary>
    ''' The saved value is put back, so the global suppress flag leaves this method as it came in.
    ''' </summary>
    Public Overridable Sub PostInitialize()

        Dim oldShapeManagerSuppressAdd As Boolean
        oldShapeManagerSuppressAdd = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True


        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd

    End Sub

    Public Overridable Sub AddToManagersBottomUp()

    End Sub

    Public Overridable Sub ConvertToManuallyUpdated()

    End Sub

    ''' <summary>
    ''' The first call with the global content manager sets a shared flag. Any later call with a
    ''' different manager then throws. Either way, the custom static hook runs last.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)

        If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If
        CustomLoadStaticContent(contentManagerName)

    End Sub

    <System.ObsoleteAttribute("Use GetFile instead")>
    Public Shared Function GetStaticMember(ByVal memberName As String) As Object

        Return Nothing


    End Function

    ''' <summary>
    ''' Returns Nothing for every name, because this screen registers no files.
    ''' </summary>
    Public Shared Function GetFile(ByVal memberName As String) As Object

        Return Nothing

    End Function

    Private Function GetMember(ByVal memberName As String) As Object

        Return Nothing

    End Function

    ''' <summary>
    ''' Shared by all help instances. Once it is True, nothing here resets it.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

    ''' <summary>
    ''' Initializes the state
    ''' </summary>
    Private Sub CustomInitialize()
        ' The scene loads first and the named sprites and texts are looked up after it. Cursor and
        ' next button get collision rectangles because CustomActivity tests them against each
        ' other.
        helpScene = tool.loadScene("Content\\helpScreen.scnx", ContentManagerName)
        spacebar = tool.loadSprite("Spacebar1")
        arrow = tool.loadSprite("arrow1")
        arrow1 = tool.loadSprite("arrow2")
        cursor = tool.loadSprite("cursor")
        tool.mapCollisionRectangle(cursor)
        nextbutton = tool.loadSprite("next1")
        tool.mapCollisionRectangle(nextbutton)
        background = tool.loadSprite("helpScene")
        msg1 = tool.loadText("msg1")
        msg2 = tool.loadText("msg2")
        arrowbutton1 = tool.loadSprite("Arrowbutton1")
        arrowbutton2 = tool.loadSprite("Arrowbutton2")

        shot1 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//shot1")
        shot2 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//shot2")

    End Sub

    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)
        ' Next(1, 3) excludes its upper bound, so shot is 1 or 2. A value of 1 plays shot1 and 2
        ' plays shot2.
        shot = FlatRedBall.FlatRedBallServices.Random.Next(1, 3)
        If tool.isLeftMouseClicked() And shot < 2 Then
            shot1.Play()
        ElseIf tool.isLeftMouseClicked() Then
            shot2.Play()
        End If


        ' The cursor moves to the mouse before the collision test, so the test uses this frame's
        ' position.
        cursor.X = tool.getMouseX()
        cursor.Y = tool.getMouseY()
        ' Each sprite, text and the scene are removed from their managers before MoveToScreen, so
        ' none of them stays drawn over help2.
        If (cursor.CollideAgainst(nextbutton)) And tool.isLeftMouseClicked() Then
            FlatRedBall.SpriteManager.RemoveScene(helpScene, True)
            FlatRedBall.SpriteManager.RemoveSprite(spacebar)
            FlatRedBall.SpriteManager.RemoveSprite(arrowbutton1)
            FlatRedBall.SpriteManager.RemoveSprite(arrowbutton2)
            FlatRedBall.SpriteManager.RemoveSprite(background)
            FlatRedBall.SpriteManager.RemoveSprite(arrow1)
            FlatRedBall.SpriteManager.RemoveSprite(arrow)
            FlatRedBall.SpriteManager.RemoveSprite(cursor)
            FlatRedBall.SpriteManager.RemoveSprite(nextbutton)
            FlatRedBall.Graphics.TextManager.RemoveText(msg1)
            FlatRedBall.Graphics.TextManager.RemoveText(msg2)

            MoveToScreen(GetType(help2).FullName)
        End If


    End Sub

    ''' <summary>
    ''' Runs after the base Destroy and currently does nothing.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub

    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

End Class
