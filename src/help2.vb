''' <summary>
''' A second FlatRedBall help screen that loads the help2 scene, four texts, several sprites and the
''' same two shot sounds. It offers a play button and a menu button. Initialize and AddToManagers
''' run in the same order as the first help screen, so CustomInitialize loads everything after the
''' base registration. Each frame, CustomActivity plays a random shot on a left click and moves the
''' cursor sprite to the mouse. A click on play or on menu removes the scene, the four texts and
''' every sprite, then moves to level1 or to the menu screen.
''' </summary>
Public Class help2

    Inherits Screen
    Private tool As New tools
    Private helpscene As FlatRedBall.Scene

    Private play As FlatRedBall.Sprite
    Private menu As FlatRedBall.Sprite
    Private background As FlatRedBall.Sprite
    Private deflector As FlatRedBall.Sprite
    Private alt As FlatRedBall.Sprite
    Private missle1 As FlatRedBall.Sprite
    Private cursor As FlatRedBall.Sprite
    Private msg1 As FlatRedBall.Graphics.Text
    Private msg2 As FlatRedBall.Graphics.Text
    Private msg3 As FlatRedBall.Graphics.Text
    Private msg4 As FlatRedBall.Graphics.Text
    Private help2Scene As FlatRedBall.Scene
    Private shot1 As Microsoft.Xna.Framework.Audio.SoundEffect
    Private shot2 As Microsoft.Xna.Framework.Audio.SoundEffect
    ''' <summary>
    ''' Picked again each frame as 1 or 2 to choose which shot sound a click plays.
    ''' </summary>
    Private shot As Integer
    Public Sub New()

        MyBase.New("help2")

    End Sub

    ''' <summary>
    ''' AddToManagers, and with it CustomInitialize, only runs when shouldAddToManagers is True.
    ''' Otherwise the sprite fields stay Nothing.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)

        LoadStaticContent(ContentManagerName)

        PostInitialize()
        MyBase.Initialize(shouldAddToManagers)

        If (shouldAddToManagers) Then
            AddToManagers()
        End If

    End Sub

    ''' <summary>
    ''' The base registration comes first, then the bottom-up hook, and CustomInitialize loads the
    ''' content last.
    ''' </summary>
    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()
        AddToManagersBottomUp()

        CustomInitialize()

    End Sub

    ''' <summary>
    ''' The base Activity runs before CustomActivity, which is skipped once IsActivityFinished is
    ''' True.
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
    ''' The suppress flag is restored to its saved value, so the global setting is unchanged on
    ''' return.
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
    ''' A shared flag records a load with the global content manager, and a later load with any
    ''' other manager throws. The custom static hook runs after the check.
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
    ''' Returns Nothing for any name, since this screen registers no files.
    ''' </summary>
    Public Shared Function GetFile(ByVal memberName As String) As Object

        Return Nothing

    End Function

    Private Function GetMember(ByVal memberName As String) As Object

        Return Nothing

    End Function

    ''' <summary>
    ''' One flag for all help2 instances, never reset once set.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

    ''' <summary>
    ''' Initializes the state
    ''' </summary>
    Private Sub CustomInitialize()
        shot1 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//shot1")
        shot2 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//shot2")

        ' The sounds load before the scene, and the named texts and sprites are looked up after
        ' the scene. Play, menu and cursor get collision rectangles because CustomActivity tests
        ' the cursor against both buttons.
        help2Scene = tool.loadScene("Content\\help2.scnx", ContentManagerName)
        msg1 = tool.loadText("msg1")
        msg2 = tool.loadText("msg2")
        msg3 = tool.loadText("msg3")
        msg4 = tool.loadText("msg4")
        missle1 = tool.loadSprite("missle1")

        play = tool.loadSprite("play1")
        tool.mapCollisionRectangle(play)
        menu = tool.loadSprite("menu1")
        tool.mapCollisionRectangle(menu)
        background = tool.loadSprite("screenshot11")
        deflector = tool.loadSprite("deflectorhelp1")
        alt = tool.loadSprite("Abutton1")
        cursor = tool.loadSprite("cursor1")
        tool.mapCollisionRectangle(cursor)
    End Sub

    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)
        ' Next(1, 3) gives 1 or 2. For example, 1 passes shot < 2 and plays shot1, while 2 falls
        ' to the ElseIf and plays shot2.
        shot = FlatRedBall.FlatRedBallServices.Random.Next(1, 3)
        If tool.isLeftMouseClicked() And shot < 2 Then
            shot1.Play()
        ElseIf tool.isLeftMouseClicked() Then
            shot2.Play()
        End If
        ' The cursor follows the mouse before the button tests, so both tests see this frame's
        ' position.
        cursor.X = tool.getMouseX()
        cursor.Y = tool.getMouseY()
        ' The play button tears down the scene, the texts and every sprite, then moves to level1.
        If (cursor.CollideAgainst(play)) And tool.isLeftMouseClicked() Then
            FlatRedBall.SpriteManager.RemoveScene(help2Scene, True)
            FlatRedBall.Graphics.TextManager.RemoveText(msg1)
            FlatRedBall.Graphics.TextManager.RemoveText(msg2)
            FlatRedBall.Graphics.TextManager.RemoveText(msg3)
            FlatRedBall.Graphics.TextManager.RemoveText(msg4)
            FlatRedBall.SpriteManager.RemoveSprite(play)
            FlatRedBall.SpriteManager.RemoveSprite(menu)
            FlatRedBall.SpriteManager.RemoveSprite(background)
            FlatRedBall.SpriteManager.RemoveSprite(deflector)
            FlatRedBall.SpriteManager.RemoveSprite(alt)
            FlatRedBall.SpriteManager.RemoveSprite(cursor)
            FlatRedBall.SpriteManager.RemoveSprite(missle1)
            MoveToScreen(GetType(level1).FullName)
        End If

        ' The menu button does the same teardown as play, then moves to the menu screen instead.
        ' Both tests run in the same frame.
        If (cursor.CollideAgainst(menu)) And tool.isLeftMouseClicked() Then
            FlatRedBall.SpriteManager.RemoveScene(help2Scene, True)
            FlatRedBall.Graphics.TextManager.RemoveText(msg1)
            FlatRedBall.Graphics.TextManager.RemoveText(msg2)
            FlatRedBall.Graphics.TextManager.RemoveText(msg3)
            FlatRedBall.Graphics.TextManager.RemoveText(msg4)
            FlatRedBall.SpriteManager.RemoveSprite(play)
            FlatRedBall.SpriteManager.RemoveSprite(menu)
            FlatRedBall.SpriteManager.RemoveSprite(background)
            FlatRedBall.SpriteManager.RemoveSprite(deflector)
            FlatRedBall.SpriteManager.RemoveSprite(alt)
            FlatRedBall.SpriteManager.RemoveSprite(cursor)
            FlatRedBall.SpriteManager.RemoveSprite(missle1)

            MoveToScreen(GetType(menu).FullName)
        End If
    End Sub

    ''' <summary>
    ''' Runs after the base Destroy and is empty.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub

    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

End Class
