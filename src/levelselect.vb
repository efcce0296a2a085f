' A level-select screen for the FlatRedBall engine. Setup loads a scene, fetches ten level icons,
' a ship, a cursor, a bullet and a customization sprite by name, and loads two shot sounds. Each
' frame, the cursor follows the mouse and the ship follows its Y. A left click plays one of the
' two sounds at random and fires a single bullet to the right. Icons numbered above
' globalVariables.level are switched to frame 1. When the bullet hits an allowed icon or the
' customization sprite, the scene and sprites are removed from SpriteManager and MoveToScreen
' switches to the matching screen.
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
''' The call order is fixed. Initialize runs LoadStaticContent, PostInitialize and the base
''' Initialize, then AddToManagers, whose CustomInitialize fills the sprite fields. Activity then
''' calls CustomActivity each frame until the screen finishes.
''' </summary>
Public Class levelselect
    Inherits FlatRedBall.Screens.Screen

#Region "Fields"

    ''' <summary>
    ''' This helper does all scene and sprite loading, mouse queries, collision-rectangle mapping
    ''' and click detection for this screen; each screen instance creates its own.
    ''' </summary>
    Dim tool As New tools

    ''' <summary>
    ''' This scene is loaded in CustomInitialize and handed back with SpriteManager.RemoveScene(...,
    ''' true) on whichever exit branch fires in CustomActivity.
    ''' </summary>
    Private levelselectScene As FlatRedBall.Scene
    
    ''' <summary>
    ''' There is one icon per level, fetched by the names "Level1icon1" to "Level10icon1". Each gets
    ''' a collision rectangle so the bullet can hit it, and has Animate turned off so CustomActivity
    ''' controls its frame.
    ''' </summary>
    Private leveloneicon As FlatRedBall.Sprite
    Private leveltwoicon As FlatRedBall.Sprite
    Private levelthreeicon As FlatRedBall.Sprite
    Private levelfouricon As FlatRedBall.Sprite
    Private levelfiveicon As FlatRedBall.Sprite
    Private levelsixicon As FlatRedBall.Sprite
    Private levelsevenicon As FlatRedBall.Sprite
    Private leveleighticon As FlatRedBall.Sprite
    Private levelnineicon As FlatRedBall.Sprite
    Private leveltenicon As FlatRedBall.Sprite

    Private num1 As FlatRedBall.Sprite

    ''' <summary>
    ''' Only the ship's Y is driven (by the mouse); its X stays where loading placed it, and the
    ''' bullet spawns one unit to its right.
    ''' </summary>
    Private ship As FlatRedBall.Sprite
    ''' <summary>
    ''' The cursor is moved to the mouse each frame and has a collision rectangle, but navigation
    ''' here depends only on bullet collisions.
    ''' </summary>
    Private cursor As FlatRedBall.Sprite
    
    ''' <summary>
    ''' The bullet is the only thing that selects a level: its collision against an icon or the
    ''' customization sprite triggers the screen change. Between shots it is parked at X = -50 with
    ''' zero velocity.
    ''' </summary>
    Private bullet As FlatRedBall.Sprite

    Private num2 As FlatRedBall.Sprite

    ''' <summary>
    ''' Hitting this sprite with the bullet leads to the customization screen; unlike the level
    ''' icons, it has no globalVariables.level condition.
    ''' </summary>
    Private customization As FlatRedBall.Sprite


    ''' <summary>
    ''' This flag is True while a bullet is in flight. It blocks new shots until the bullet passes X
    ''' = 22 and is reset.
    ''' </summary>
    Private bulletfired As Boolean

    ''' <summary>
    ''' This is rerolled every frame to 1 or 2, and picks which shot sound a click plays.
    ''' </summary>
    Dim shot As Integer

    Private shot1 As SoundEffect
    Private shot2 As SoundEffect

    ''' <summary>
    ''' Being Shared, this flag outlives any one screen instance. Once set by a
    ''' global-content-manager load, every later non-global load of this type throws in
    ''' LoadStaticContent.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#End Region

    Public Sub New()
        MyBase.New("levelselect")
    End Sub

#Region "Initialize"

    ''' <summary>
    ''' Initialization method for this screen.  Loads all content not loaded by the ContentManager
    ''' </summary>
    Public Overrides Sub Initialize(ByVal addToManagersNow As Boolean)


        ' The content-manager check runs first, so a bad global/non-global mix throws before
        ' anything is added to the managers.
        LoadStaticContent(ContentManagerName)

        PostInitialize()
        MyBase.Initialize(addToManagersNow)

        If (addToManagersNow) Then

            ' The sprite fields stay Nothing until this runs CustomInitialize, and CustomActivity
            ' reads them without checks. AddToManagers must therefore have run before the first
            ' Activity call.
            AddToManagers()

        End If

    End Sub

    ''' <summary>
    ''' Adds Screen objects to their respective managers.  This method is used both to add
    ''' objects during the Screen's Initialize call and also to re-add objects to their managers
    ''' when the screen is restarted after being paused.
    ''' </summary>
    Public Overrides Sub AddToManagers()
        ' The base managers are set up first, then the AddToManagersBottomUp hook;
        ' CustomInitialize runs last. Each call reloads the scene and re-fetches every sprite into
        ' the fields.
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

        ' The base Activity runs before the custom logic. The IsActivityFinished check that
        ' follows keeps CustomActivity from running once the screen is done, for example after
        ' MoveToScreen.
        MyBase.Activity(firstTimeCalled)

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


        ' Base cleanup runs first; CustomDestroy, which is empty here, runs after it.
        MyBase.Destroy()

        Me.CustomDestroy()

    End Sub
#End Region

#Region "Extra Methods"

    ''' <summary>
    ''' The ShapeManager flag is saved, set to True and restored with nothing in between, so it ends
    ''' with the same value it had on entry.
    ''' </summary>
    Public Overridable Sub PostInitialize()

        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = true

        ' After this code executes an entity will be immediately added when its Visible property
        ' is set to true.  This is used in the Entity.AddToManagers method, and is usually a bad
        ' thing to do if the Entity was created through the LevelEditor.
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd

    End Sub
    ''' <summary>
    ''' This hook is called from AddToManagers between the base call and CustomInitialize; it is
    ''' empty here.
    ''' </summary>
    Public Overridable Sub AddToManagersBottomUp()


    End Sub
    ''' <summary>
    ''' This hook is not called anywhere in this class.
    ''' </summary>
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

            ' A load with the global manager sets the flag. A non-global load that comes before
            ' any global one passes and leaves the flag False.
            HasBeenLoadedWithGlobalContentManager = True

        ElseIf HasBeenLoadedWithGlobalContentManager Then

            ' For example, a first call with the global manager sets the flag, and a later call
            ' with this screen's own manager name throws here. That call never reaches
            ' CustomLoadStaticContent.
            Throw New Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")

        End If

        ' This runs only if the check above did not throw; the method it calls is empty here.
        CustomLoadStaticContent(contentManagerName)

    End Sub
    ''' <summary>
    ''' Both public lookups return Nothing for every name, so callers get no content from this
    ''' screen through them.
    ''' </summary>
    <Obsolete("Use GetFile instead")>
    Public Overloads Shared Function GetStaticMember(ByVal memberName As String) As Object

        Return Nothing

    End Function
    Public Overloads Shared Function GetFile(ByVal memberName As String) As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' This returns Nothing for every name and is not called in this class.
    ''' </summary>
    Private Function GetMember(ByVal memberName As String) As Object

        Return Nothing

    End Function
#End Region

#Region "CustomInitialize"
    ''' <summary>
    ''' The scene is loaded before any sprite is fetched. Every name string must match a sprite that
    ''' tool.loadSprite can find, because the sprites are used later without null checks.
    ''' </summary>
    Private Sub CustomInitialize()


        Me.levelselectScene = tool.loadScene("Content\\levels\\levelselect.scnx", Me.ContentManagerName)


        Me.leveloneicon = tool.loadSprite("Level1icon1")
        Me.leveltwoicon = tool.loadSprite("Level2icon1")
        Me.levelthreeicon = tool.loadSprite("Level3icon1")
        Me.levelfouricon = tool.loadSprite("Level4icon1")
        Me.levelfiveicon = tool.loadSprite("Level5icon1")
        Me.levelsixicon = tool.loadSprite("Level6icon1")
        Me.levelsevenicon = tool.loadSprite("Level7icon1")
        Me.leveleighticon = tool.loadSprite("Level8icon1")
        Me.levelnineicon = tool.loadSprite("Level9icon1")
        Me.leveltenicon = tool.loadSprite("Level10icon1")

        ' The collision rectangles are what make the CollideAgainst calls in CustomActivity work;
        ' the ship gets none.
        tool.mapCollisionRectangle(Me.leveloneicon)
        tool.mapCollisionRectangle(Me.leveltwoicon)
        tool.mapCollisionRectangle(Me.levelthreeicon)
        tool.mapCollisionRectangle(Me.levelfouricon)
        tool.mapCollisionRectangle(Me.levelfiveicon)
        tool.mapCollisionRectangle(Me.levelsixicon)
        tool.mapCollisionRectangle(Me.levelsevenicon)
        tool.mapCollisionRectangle(Me.leveleighticon)
        tool.mapCollisionRectangle(Me.levelnineicon)
        tool.mapCollisionRectangle(Me.leveltenicon)


        Me.ship = tool.loadSprite("ship11")
    
        Me.cursor = tool.loadSprite("cursor1")

        tool.mapCollisionRectangle(Me.cursor)
        
        Me.bullet = tool.loadSprite("bullet1")

        tool.mapCollisionRectangle(Me.bullet)

        Me.customization = tool.loadSprite("customization1")

        tool.mapCollisionRectangle(Me.customization)

        ' The sounds are loaded through FlatRedBallServices.Load with a path only, rather than
        ' through this screen's ContentManagerName.
        Me.shot1 = FlatRedBallServices.Load(Of SoundEffect)("content//levels//shot1")
        Me.shot2 = FlatRedBallServices.Load(Of SoundEffect)("content//levels//shot2")

        ' With animation off, the CurrentFrameIndex set in CustomActivity stays as set instead of
        ' being advanced by the sprite's animation.
        Me.leveloneicon.Animate = false
        Me.leveltwoicon.Animate = false
        Me.levelthreeicon.Animate = false
        Me.levelfouricon.Animate = False
        Me.levelfiveicon.Animate = False
        Me.levelsixicon.Animate = False
        Me.levelsevenicon.Animate = False
        Me.leveleighticon.Animate = False
        Me.levelnineicon.Animate = False
        Me.leveltenicon.Animate = False
       
        
    End Sub

#End Region

#Region "CustomActivity"


    ''' <summary>
    ''' This runs once per frame, in order: move the cursor and ship, play a click sound, fire or
    ''' recycle the bullet, set icon frames, then test the bullet against each icon and the
    ''' customization sprite. Any hit leaves the screen.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        Me.cursor.X = tool.getMouseX
        Me.cursor.Y = tool.getMouseY

        ' The ship moves vertically with the mouse, so each shot starts at the mouse's current
        ' height.
        Me.ship.Y = tool.getMouseY

        ' System.Random.Next excludes its upper bound, so this yields 1 or 2. In the test below, 1
        ' plays shot1 and 2 plays shot2, each about half the time.
        shot = FlatRedBallServices.Random.Next(1,3)

        ' A sound plays on every click, including clicks while a bullet is already in flight, when
        ' no new bullet is fired.
        if tool.isLeftMouseClicked And shot < 2 
            shot1.Play()        
        elseif tool.isLeftMouseClicked
            shot2.Play()
        end if
        
        
        ' A bullet fires only if none is in flight. It starts one unit right of the ship at the
        ' ship's Y and moves at 100 units per second. From X = -20 it needs about 0.42 s to pass X
        ' = 22.
        if tool.isLeftMouseClicked = true And bulletfired <> true
            Me.bullet.Y = Me.ship.Y
            Me.bullet.X = Me.ship.X + 1
            Me.bullet.XVelocity = 100
            bulletfired = true
        end if

        ' Once the bullet passes X = 22, it is parked at X = -50, stopped and marked not fired, so
        ' the next click can fire again. For example, a bullet at X = 22.3 is reset on that frame.
        if Me.bullet.X > 22
            Me.bullet.X = -50
            Me.bullet.XVelocity = 0
            bulletfired = false
        end if

        ' Icon n is set to frame 1 whenever level < n. With level = 3, icons 4 to 10 get frame 1
        ' and icons 1 to 3 keep the frame they were loaded with; with level = 0, all ten get frame
        ' 1. This code never sets any icon back to another frame.
        if globalVariables.level < 1
            Me.leveloneicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 2
            Me.leveltwoicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 3
            Me.levelthreeicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 4
            Me.levelfouricon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 5
            Me.levelfiveicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 6
            Me.levelsixicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 7
            Me.levelsevenicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 8
            Me.leveleighticon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 9
            Me.levelnineicon.CurrentFrameIndex = 1
        end if

        if globalVariables.level < 10
            Me.leveltenicon.CurrentFrameIndex = 1
        end if
       
        
        ' A hit counts only if the level is unlocked. With globalVariables.level = 3, the bullet
        ' passes through icon 4 without effect. On a valid hit, the scene and every sprite field
        ' are removed before MoveToScreen.
        if Me.bullet.CollideAgainst(Me.leveloneicon) And globalVariables.level >= 1
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            ' MoveToScreen takes the full type name of the target screen, here the level1 type.
            MoveToScreen(GetType(level1).FullName)
            
        End If

        ' This is the same teardown as for level one, gated on globalVariables.level >= 2; the
        ' remaining icon branches below follow the same pattern with their own thresholds.
        if Me.bullet.CollideAgainst(Me.leveltwoicon) And globalVariables.level >= 2
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level2).FullName)

        End If
        ' This is gated on globalVariables.level >= 3.
        if Me.bullet.CollideAgainst(Me.levelthreeicon) And globalVariables.level >= 3
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level3).FullName)

        End If
        ' This is gated on globalVariables.level >= 4.
        if Me.bullet.CollideAgainst(Me.levelfouricon) And globalVariables.level >= 4
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level4).FullName)

        End If
        ' This is gated on globalVariables.level >= 5.
        if Me.bullet.CollideAgainst(Me.levelfiveicon) And globalVariables.level >= 5
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level5).FullName)

        End If
        ' This is gated on globalVariables.level >= 6.
        if Me.bullet.CollideAgainst(Me.levelsixicon) And globalVariables.level >= 6
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level6).FullName)

        End If
        ' This is gated on globalVariables.level >= 7.
        if Me.bullet.CollideAgainst(Me.levelsevenicon) And globalVariables.level >= 7
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level7).FullName)

        End If
        ' This is gated on globalVariables.level >= 8.
        if Me.bullet.CollideAgainst(Me.leveleighticon) And globalVariables.level >= 8
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level8).FullName)

        End If
        ' This is gated on globalVariables.level >= 9.
        if Me.bullet.CollideAgainst(Me.levelnineicon) And globalVariables.level >= 9
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level9).FullName)

        End If
        ' Icon ten is accepted only when globalVariables.level is at least 10.
        if Me.bullet.CollideAgainst(Me.leveltenicon) And globalVariables.level >= 10
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            MoveToScreen(GetType(level10).FullName)

        End If
        ' There is no level condition here, so the customization screen is reachable whatever
        ' globalVariables.level holds.
        if Me.bullet.CollideAgainst(Me.customization)
            SpriteManager.RemoveScene(levelselectScene, true)
            SpriteManager.RemoveSprite(Me.leveloneicon)
            SpriteManager.RemoveSprite(Me.leveltwoicon)
            SpriteManager.RemoveSprite(Me.levelthreeicon)
            SpriteManager.RemoveSprite(Me.levelfouricon)
            SpriteManager.RemoveSprite(Me.levelfiveicon)
            SpriteManager.RemoveSprite(Me.levelsixicon)
            SpriteManager.RemoveSprite(Me.levelsevenicon)
            SpriteManager.RemoveSprite(Me.leveleighticon)
            SpriteManager.RemoveSprite(Me.levelnineicon)
            SpriteManager.RemoveSprite(Me.leveltenicon)
            SpriteManager.RemoveSprite(Me.num1)
            SpriteManager.RemoveSprite(Me.ship)
            SpriteManager.RemoveSprite(Me.bullet)
            SpriteManager.RemoveSprite(Me.cursor)
            SpriteManager.RemoveSprite(Me.customization)

            ' GetType takes a type name, so this resolves to the customization type, not the
            ' Sprite field of the same name.
            MoveToScreen(GetType(customization).FullName)

        End If

    End Sub

#End Region

#Region "CustomDestroy"
    ''' <summary>
    ''' Destroy calls this after the base Destroy; it is empty here.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub
#End Region

#Region "CustomLoadStaticContent"
    ''' <summary>
    ''' LoadStaticContent calls this only after the content-manager check passes; it is empty here.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub
#End Region

End Class
