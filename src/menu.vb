Imports FlatRedBall
Imports FlatRedBall.Instructions
Imports FlatRedBall.Input
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Graphics
Imports Microsoft.Xna.Framework.Audio
Imports FlatRedBall.Graphics.Animation
Imports FlatRedBall.Graphics.Particle
Imports FlatRedBall.Graphics
Imports FlatRedBall.Screens
Imports FlatRedBall.IO
Imports FlatRedBall.Gui
Imports FlatRedBall.Math.Geometry
''' <summary>
''' Main menu. A click on play, help or quit is handled over a starfield whose stars drift right
''' and wrap around.
''' </summary>
Public Class menu
    Inherits FlatRedBall.Screens.Screen

#Region "Fields"
    Dim tool As New tools

    Dim shot As Integer

    Private menuScene As FlatRedBall.Scene
    Private help As FlatRedBall.Sprite
    Private play As FlatRedBall.Sprite
    Private quit As FlatRedBall.Sprite
    Private cursor As FlatRedBall.Sprite

    Private star1 As FlatRedBall.Sprite
    Private star2 As FlatRedBall.Sprite
    Private star3 As FlatRedBall.Sprite
    Private star4 As FlatRedBall.Sprite
    Private star5 As FlatRedBall.Sprite
    Private star6 As FlatRedBall.Sprite

    Private shot1 As SoundEffect
    Private shot2 As SoundEffect

    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#End Region

    Public Sub New()
        MyBase.New("menu")
    End Sub

#Region "Initialize"

    ''' <summary>
    ''' Initialization method for this screen.  Loads all content not loaded by the ContentManager
    ''' </summary>
    Public Overrides Sub Initialize(ByVal addToManagersNow As Boolean)


        LoadStaticContent(ContentManagerName)

        PostInitialize()
        MyBase.Initialize(addToManagersNow)

        If (addToManagersNow) Then

            AddToManagers()

        End If

    End Sub

    ''' <summary>
    ''' Adds Screen objects to their respective managers.  This method is used both to add
    ''' objects during the Screen's Initialize call and also to re-add objects to their managers
    ''' when the screen is restarted after being paused.
    ''' </summary>
    Public Overrides Sub AddToManagers()
        MyBase.AddToManagers()
        AddToManagersBottomUp()
        CustomInitialize()
    End Sub

#End Region

#Region "Activity"
    ''' <summary>
    ''' The activity method for the Screen.  This method performs per-frame
    ''' activities on the screen.
    ''' </summary>
    ''' <param name="firstTimeCalled">Whether or not this is the first time
    ''' that this Activity method has been called since the start of the Screen or
    ''' the last call to Pause.  This parameter is automatically set in the base Screen
    ''' classes, so when calling MyBase.Activity(firstTimeCalled) in inherited classes,
    ''' do not pass in a variable, but instead pass in the firstTimeCalled that was passed
    ''' into you.</param>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not IsPaused Then

        End If

        MyBase.Activity(firstTimeCalled)

        ' CustomActivity is skipped once the base screen marks its activity finished.
        If (Not IsActivityFinished) Then


            ' Put screen activity code here.
            Me.CustomActivity(firstTimeCalled)
        End If


    End Sub

    ''' <summary>
    ''' Method that is called when the Screen is removed from management by the ScreenManager
    ''' (as usually happens when MoveToScreen is called)
    ''' </summary>
    Public Overrides Sub Destroy()


        MyBase.Destroy()

        Me.CustomDestroy()

    End Sub
#End Region

#Region "Extra Methods"

    Public Overridable Sub PostInitialize()

        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        ' The previous value is restored before returning, so callers see the setting
        ' unchanged.
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = true

        ' After this code executes an entity will be immediately added when its Visible property
        ' is set to true.  This is used in the Entity.AddToManagers method, and is usually a bad
        ' thing to do if the Entity was created through the LevelEditor.
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd

    End Sub
    Public Overridable Sub AddToManagersBottomUp()


    End Sub
    Public Overridable Sub ConvertToManuallyUpdated()


    End Sub

    ''' <summary>
    ''' The method called by the base Screen when content needs to be reloaded.
    ''' This method calls LoadStaticContent statically.  Therefore, this method and 
    ''' LoadStaticContent should be overridden in inheriting classes instead of this one.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)

        ' Make sure that all content is referenced through
        ' the ContentManager that loaded it, which ensures
        ' that it will be disposed of properly.  Otherwise
        ' content may stay in memory when the screen is destroyed,
        ' leading to a content leak
        If contentManagerName = FlatRedBallServices.GlobalContentManager Then

            ' Once this type is loaded through the global content manager, any later
            ' non-global load throws. The reverse order is allowed.
            HasBeenLoadedWithGlobalContentManager = True

        ElseIf HasBeenLoadedWithGlobalContentManager Then

            Throw New Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")

        End If

        CustomLoadStaticContent(contentManagerName)

    End Sub
    <Obsolete("Use GetFile instead")>
    Public Overloads Shared Function GetStaticMember(ByVal memberName As String) As Object

        Return Nothing

    End Function
    ''' <summary>
    ''' This screen registers no named files, so every name yields Nothing.
    ''' </summary>
    Public Overloads Shared Function GetFile(ByVal memberName As String) As Object
        Return Nothing
    End Function
    Private Function GetMember(ByVal memberName As String) As Object

        Return Nothing

    End Function

#End Region

#Region "Custom Methods"

    Private Sub CustomInitialize()


        ' CustomInitialize runs from AddToManagers, which is also called after a pause, so
        ' this loading repeats on each such call.
        Me.menuScene = tool.loadScene("Content\\menu.scnx", Me.ContentManagerName)

        Me.play = tool.loadSprite("play")
        Me.help = tool.loadSprite("help")
        Me.quit = tool.loadSprite("quit")
        Me.cursor = tool.loadSprite("cursor")

        Me.star1 = tool.loadSprite("star1")
        Me.star2 = tool.loadSprite("star2")
        Me.star3 = tool.loadSprite("star3")
        Me.star4 = tool.loadSprite("star4")
        Me.star5 = tool.loadSprite("star5")
        Me.star6 = tool.loadSprite("star6")

        Me.shot1 = FlatRedBallServices.Load(Of SoundEffect)("content//levels//shot1")
        Me.shot2 = FlatRedBallServices.Load(Of SoundEffect)("content//levels//shot2")

        tool.mapCollisionRectangle(Me.play)
        tool.mapCollisionRectangle(Me.help)
        tool.mapCollisionRectangle(Me.quit)
        ' Only the cursor and the three buttons get collision rectangles; the stars are never
        ' tested.
        tool.mapCollisionRectangle(Me.cursor)


    End Sub

    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        ' This is rerolled every frame and is 1 or 2, because the upper bound is exclusive.
        shot = FlatRedBallServices.Random.Next(1,3)

        'Starfield Velocity

        Me.star1.XVelocity = FlatRedBallServices.Random.Next(5,10)
        ' Each star's speed is redrawn every frame rather than once. Next(5,10) yields 5 to 9,
        ' so the speed jitters inside that range instead of staying fixed.
        Me.star2.XVelocity = FlatRedBallServices.Random.Next(5,10)
        Me.star3.XVelocity = FlatRedBallServices.Random.Next(5,10)
        Me.star4.XVelocity = FlatRedBallServices.Random.Next(5,10)
        Me.star5.XVelocity = FlatRedBallServices.Random.Next(5,10)
        Me.star6.XVelocity = FlatRedBallServices.Random.Next(5,10)

        'Starfield reset
        if Me.star1.X > 22 Then 
            ' A star that passes X = 22 wraps to X = -22 at a new height. Next(-22, 22) yields
            ' -22 to 21. All six stars follow this rule.
            Me.star1.X = -22
            Me.star1.Y = FlatRedBallServices.Random.Next(-22, 22)
        end if

        if Me.star2.X > 22 Then 
            Me.star2.X = -22
            Me.star2.Y = FlatRedBallServices.Random.Next(-22, 22)
        end if

        if Me.star3.X > 22 Then 
            Me.star3.X = -22
            Me.star3.Y = FlatRedBallServices.Random.Next(-22, 22)
        end if

        if Me.star4.X > 22 Then 
            Me.star4.X = -22
            Me.star4.Y = FlatRedBallServices.Random.Next(-22, 22)
        end if

        if Me.star5.X > 22 Then 
            Me.star5.X = -22
            Me.star5.Y = FlatRedBallServices.Random.Next(-22, 22)
        end if

        if Me.star6.X > 22 Then 
            Me.star6.X = -22
            Me.star6.Y = FlatRedBallServices.Random.Next(-22, 22)
        end if

        Me.cursor.X = tool.getMouseX
        Me.cursor.Y = tool.getMouseY

        ' Each click plays exactly one sound: shot1 when shot is 1, shot2 when it is 2.
        if tool.isLeftMouseClicked And shot < 2 
            shot1.Play()        
        elseif tool.isLeftMouseClicked
            shot2.Play()
        end if

        ' The branches are exclusive and are checked in the order play, help, quit, so if the
        ' cursor overlaps two buttons the earlier one wins. A click anywhere else only plays
        ' the sound.
        if Me.cursor.CollideAgainst(Me.play) = true And tool.isLeftMouseClicked = true
            ' The scene and all menu sprites, stars included, are removed before leaving. The
            ' play and help branches each repeat this list, so a new sprite must be added to
            ' both.
            SpriteManager.RemoveScene(menuScene, true)
            SpriteManager.RemoveSprite(Me.play)
            SpriteManager.RemoveSprite(Me.quit)
            SpriteManager.RemoveSprite(Me.help)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.star1)
            SpriteManager.RemoveSprite(Me.star2)
            SpriteManager.RemoveSprite(Me.star3)
            SpriteManager.RemoveSprite(Me.star4)
            SpriteManager.RemoveSprite(Me.star5)
            SpriteManager.RemoveSprite(Me.star6)
            MoveToScreen(GetType(levelselect).FullName)
        elseif Me.cursor.CollideAgainst(Me.help) = true And tool.isLeftMouseClicked = true
            SpriteManager.RemoveScene(menuScene, true)
            SpriteManager.RemoveSprite(Me.play)
            SpriteManager.RemoveSprite(Me.quit)
            SpriteManager.RemoveSprite(Me.help)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.star1)
            SpriteManager.RemoveSprite(Me.star2)
            SpriteManager.RemoveSprite(Me.star3)
            SpriteManager.RemoveSprite(Me.star4)
            SpriteManager.RemoveSprite(Me.star5)
            SpriteManager.RemoveSprite(Me.star6)
            MoveToScreen(GetType(help).FullName)
        elseif Me.cursor.CollideAgainst(Me.quit) = true And tool.isLeftMouseClicked = true
            ' Quit calls exitGame directly, without removing the scene or sprites.
            tool.exitGame()
        end if

    End Sub

    Private Sub CustomDestroy()


    End Sub

#End Region

#Region "CustomLoadStaticContent"
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub
#End Region

End Class
