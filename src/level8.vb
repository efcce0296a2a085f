' Runs one level of a side-scrolling shooter as a FlatRedBall screen. Enemies drift rightward
' toward the player's ship, which stays at X 8 and moves only up and down while firing lasers and
' homing missiles to the left. Initialize loads static content, and AddToManagers then calls
' CustomInitialize, which fetches every sprite, text and sound by name and sets the starting
' values of the shared fields. On each activity call, CustomActivity runs one fixed pass of input,
' movement, collisions, scoring, timers and HUD updates over those fields. Most timers add 0.1 per
' call, so their limits count activity calls rather than seconds. The level ends when the shared
' score reaches 900 or health falls to 0; both paths remove the scene, texts and sprites and then
' move to the results screen.
Imports FlatRedBall
Imports FlatRedBall.Graphics
Imports Microsoft.Xna.Framework.Input

''' <summary>
''' Per-frame state lives entirely in the instance fields below. CustomActivity reads and rewrites
''' them in a fixed order, so moving a block can change which value a later block sees within the
''' same call.
''' </summary>
Public Class level8
    Inherits Screen

#Region "Fields/Properties"

    ''' <summary>
    ''' Helper that fetches the scene, sprites and texts by name and polls the keyboard. The code
    ''' uses isKeyPushed for single actions (fire, reload, shield, missiles) and isKeyPressed for
    ''' held movement.
    ''' </summary>
    Dim tool As New tools
    ''' <summary>
    ''' The player's ship. CustomInitialize pins its X at 8, and afterwards only its Y changes; the
    ''' shield, the upgrade overlays and the damage text copy its position.
    ''' </summary>
    Dim Character As Sprite
    ''' <summary>
    ''' Whichever of the two ship sprites was not chosen as Character. It is fetched and removed at
    ''' level end, but nothing here moves it.
    ''' </summary>
    Dim extraship As Sprite
    ''' <summary>
    ''' Shield sprite. It sits 2 units left of the ship while reflectorpower is True and is parked
    ''' at (50, 60) when the shield drops.
    ''' </summary>
    Dim reflector As Sprite
    ''' <summary>
    ''' bullet1 to bullet5 are the player's five laser slots. A slot counts as free when its X is
    ''' above 8, and every reset parks it at X 58, which passes that test.
    ''' </summary>
    Dim bullet1 As Sprite
    Dim bullet2 As Sprite
    Dim bullet3 As Sprite
    Dim bullet4 As Sprite
    Dim bullet5 As Sprite
    ''' <summary>
    ''' bullet7 to bullet11 are the enemy shots, one for each enemy in order from enemy1 to enemy5.
    ''' A slot may fire when its X is above 20. Hits park it at X 50 or 58, and a shot that goes
    ''' below X -30 is parked at X 30; all three spots pass the firing test.
    ''' </summary>
    Dim bullet7 As Sprite
    Dim bullet8 As Sprite
    Dim bullet9 As Sprite
    Dim bullet10 As Sprite
    Dim bullet11 As Sprite
    ''' <summary>
    ''' Two homing missiles that are always launched together. Each is parked at X 60 when idle, and
    ''' a launch needs both of them above X 11.
    ''' </summary>
    Dim missle1 As Sprite
    Dim missle2 As Sprite
    ''' <summary>
    ''' Five enemies. Each moves right at a random 5 to 10 units per second and wraps from X above
    ''' 22 back to X -25.
    ''' </summary>
    Dim enemy1 As Sprite
    Dim enemy2 As Sprite
    Dim enemy3 As Sprite
    Dim enemy4 As Sprite
    Dim enemy5 As Sprite
    ''' <summary>
    ''' One explosion animation per enemy. It plays at explosionX/explosionY while the matching
    ''' enemyexplosioncheck is True and is parked at X 50 once it reaches frame 6.
    ''' </summary>
    Dim enemyexplosion1 As Sprite
    Dim enemyexplosion2 As Sprite
    Dim enemyexplosion3 As Sprite
    Dim enemyexplosion4 As Sprite
    Dim enemyexplosion5 As Sprite
    ''' <summary>
    ''' Missile blast sprites, one for each missile. A blast damages every enemy it overlaps on each
    ''' call until its animation passes frame 5.
    ''' </summary>
    Dim missleexplosion1 As Sprite
    Dim missleexplosion2 As Sprite
    ''' <summary>
    ''' Background pieces. galaxy1, galaxy2 and star1 to star15 each move right at a random speed
    ''' and wrap from X above 22 to a random X from -35 to -26.
    ''' </summary>
    Dim galaxy1 As Sprite
    Dim galaxy2 As Sprite
    Dim star1 As Sprite
    Dim star2 As Sprite
    Dim star3 As Sprite
    Dim star4 As Sprite
    Dim star5 As Sprite
    Dim star6 As Sprite
    Dim star7 As Sprite
    Dim star8 As Sprite
    Dim star9 As Sprite
    Dim star10 As Sprite
    Dim star11 As Sprite
    Dim star12 As Sprite
    Dim star13 As Sprite
    Dim star14 As Sprite
    Dim star15 As Sprite
    ''' <summary>
    ''' Used as a clock. It moves right at 5 units per second and snaps back to X 0 once it passes
    ''' 10, so its X sweeps 0 to 10 about every two seconds; enemy firing compares against that X.
    ''' </summary>
    Dim timer As Sprite
    ''' <summary>
    ''' Health bar with animation off. Its frame is chosen each call from a cascade of health
    ''' thresholds.
    ''' </summary>
    Dim healthbar As Sprite
    ''' <summary>
    ''' Upgrade overlays, one sprite per tier for armor, damage and speed. On each call, the overlay
    ''' whose range contains the current upgrade level sits on the ship and the others are moved to
    ''' X 50.
    ''' </summary>
    Dim armor1 As Sprite
    Dim armor2 As Sprite
    Dim armor3 As Sprite
    Dim armor4 As Sprite
    Dim armor5 As Sprite
    Dim damage1 As Sprite
    Dim damage2 As Sprite
    Dim damage3 As Sprite
    Dim damage4 As Sprite
    Dim damage5 As Sprite
    Dim speed1 As Sprite
    Dim speed2 As Sprite
    Dim speed3 As Sprite
    Dim speed4 As Sprite
    Dim speed5 As Sprite
    ''' <summary>
    ''' Shield bar with animation off. It shows frame 20 while the shield is charged and counts down
    ''' from 20 to 1 while the shield is up.
    ''' </summary>
    Dim reflectorbar As Sprite
    ''' <summary>
    ''' Ammo bar with animation off. Its frame index equals clip for the values 0 to 5.
    ''' </summary>
    Dim ammobar As Sprite
    Dim uibg As Sprite
    ''' <summary>
    ''' Launcher overlay that follows the ship only while globalVariables.rockets is True.
    ''' </summary>
    Dim rocketlauncher As Sprite

    ''' <summary>
    ''' Enemy firing thresholds. They are re-rolled to 5 through 9 on every call and compared with
    ''' timer.X.
    ''' </summary>
    Dim firethreshold1 As Integer
    Dim firethreshold2 As Integer
    Dim firethreshold3 As Integer
    Dim firethreshold4 As Integer
    Dim firethreshold5 As Integer
    ''' <summary>
    ''' Points for the latest kill. Because this is an Integer, the Double 1 + multiplier * 0.1 is
    ''' rounded on assignment, with ties going to even.
    ''' </summary>
    Dim addedscore As Integer
    ''' <summary>
    ''' Random song pick. The values 1 and 2 select a track; 0 selects none, and the pick is
    ''' repeated on the next call.
    ''' </summary>
    Dim songchoice As Integer
    ''' <summary>
    ''' Missile targets. 0 means no target, and 1 to 5 name enemy1 to enemy5; these values drive the
    ''' vertical steering blocks.
    ''' </summary>
    Dim target1 As Integer
    Dim target2 As Integer
    ''' <summary>
    ''' Enemy hit points. They start at 10 and are set back to 10 when the enemy is destroyed and
    ''' respawned.
    ''' </summary>
    Dim enemy1health As Integer
    Dim enemy2health As Integer
    Dim enemy3health As Integer
    Dim enemy4health As Integer
    Dim enemy5health As Integer
    ''' <summary>
    ''' Damage per player hit, recomputed each call as globalVariables.damage + 1. With damage 4, an
    ''' enemy at 10 needs two hits.
    ''' </summary>
    Dim playerdmg As Integer
    ''' <summary>
    ''' Player shots in flight. It goes up on each shot and down whenever a player laser is parked
    ''' after a hit or a miss.
    ''' </summary>
    Dim bulletcount As Integer
    ''' <summary>
    ''' The ship's vertical velocity rounded to an Integer for the speed readout.
    ''' </summary>
    Dim characterspeed As Integer
    ''' <summary>
    ''' Shots left in the magazine, from 0 to 5.
    ''' </summary>
    Dim clip As Integer

    ''' <summary>
    ''' True while an enemy's explosion is placed and animating. It is cleared when that explosion
    ''' sprite reaches frame 6.
    ''' </summary>
    Dim enemyexplosioncheck1 As Boolean
    Dim enemyexplosioncheck2 As Boolean
    Dim enemyexplosioncheck3 As Boolean
    Dim enemyexplosioncheck4 As Boolean
    Dim enemyexplosioncheck5 As Boolean
    ''' <summary>
    ''' True for a single call after a new song pick, which starts the song label moving down.
    ''' </summary>
    Dim songstart As Boolean
    ''' <summary>
    ''' reflectorpower is True while the shield is up; reflectortrue is True while the shield is
    ''' charged and can be raised. The A key needs the first to be False and the second True.
    ''' </summary>
    Dim reflectorpower As Boolean
    Dim reflectortrue As Boolean
    ''' <summary>
    ''' Marks an enemy knocked by the player's ship. While the flag is True the enemy drifts
    ''' vertically and spins instead of having its speed re-rolled, until it leaves Y ±11 or touches
    ''' another enemy.
    ''' </summary>
    Dim Collisionenemy1 As Boolean
    Dim Collisionenemy2 As Boolean
    Dim Collisionenemy3 As Boolean
    Dim collisionenemy4 As Boolean
    Dim collisionenemy5 As Boolean
    ''' <summary>
    ''' Gates target picking. It is set True on launch and False when either missile explodes or
    ''' leaves past the left edge.
    ''' </summary>
    Dim misslecheck As Boolean
    ''' <summary>
    ''' True until this missile has chosen a target. Together with misslecheck it keeps the picking
    ''' blocks retrying on later calls.
    ''' </summary>
    Dim seekingtarget1 As Boolean
    Dim seekingtarget2 As Boolean
    Dim misslecountcheck1 As Boolean
    Dim misslecountcheck2 As Boolean
    ''' <summary>
    ''' One-call signals that an enemy took damage. The damage-text block reads them and clears them
    ''' on the same call.
    ''' </summary>
    Dim enemyhit1 As Boolean
    Dim enemyhit2 As Boolean
    Dim enemyhit3 As Boolean
    Dim enemyhit4 As Boolean
    Dim enemyhit5 As Boolean
    ''' <summary>
    ''' True while an enemy's damage text is floating. The matching hitcounter measures how long it
    ''' has been shown.
    ''' </summary>
    Dim enemy1counterstr As Boolean
    Dim enemy2counterstr As Boolean
    Dim enemy3counterstr As Boolean
    Dim enemy4counterstr As Boolean
    Dim enemy5counterstr As Boolean
    ''' <summary>
    ''' True while the player's damage text is floating. playerhitcounter measures how long it has
    ''' been shown.
    ''' </summary>
    Dim playerhitcheck As Boolean
    ''' <summary>
    ''' False while reloading. Firing requires this to be True.
    ''' </summary>
    Dim cliploaded As Boolean

    ''' <summary>
    ''' Player health. It starts at 10, falls by enemydmg for each enemy shot that hits, and ends
    ''' the level at 0 or below.
    ''' </summary>
    Dim health As Double
    ''' <summary>
    ''' Explosion timers. Each adds 0.1 per call while its explosion runs and resets to 0 along with
    ''' it.
    ''' </summary>
    Dim explosioncounter1 As Double
    Dim explosioncounter2 As Double
    Dim explosioncounter3 As Double
    Dim explosioncounter4 As Double
    Dim explosioncounter5 As Double
    ''' <summary>
    ''' Where each enemy was when its health last reached 0. The explosion sprite is placed at this
    ''' position.
    ''' </summary>
    Dim explosionX1 As Double
    Dim explosionX2 As Double
    Dim explosionX3 As Double
    Dim explosionX4 As Double
    Dim explosionX5 As Double
    Dim explosionY1 As Double
    Dim explosionY2 As Double
    Dim explosionY3 As Double
    Dim explosionY4 As Double
    Dim explosionY5 As Double
    ''' <summary>
    ''' The ship's vertical velocity right after bouncing off an enemy. The knocked enemy then moves
    ''' at the negation of this value plus 0.1.
    ''' </summary>
    Dim collisionvelocity1 As Double
    Dim collisionvelocity2 As Double
    Dim collisionvelocity3 As Double
    Dim collisionvelocity4 As Double
    Dim collisionvelocity5 As Double
    ''' <summary>
    ''' How long the song label has rested on screen, adding 0.1 per call. Above 5, the label is
    ''' sent back up.
    ''' </summary>
    Dim songlabledowntime As Double
    ''' <summary>
    ''' Shield uptime, adding 0.1 per call while the shield is up. Above 2.1, the shield drops.
    ''' </summary>
    Dim reflectortime As Double
    ''' <summary>
    ''' Shield recharge, adding 0.1 per call while the shield is uncharged. Above 8.1, the shield is
    ''' charged again.
    ''' </summary>
    Dim reflectorcooldown As Double
    ''' <summary>
    ''' Kill-streak count. It rises by 1 for each destroyed enemy and drops to 0 when a player laser
    ''' or missile leaves past the left edge. The HUD shows it as multiplier * 0.1 + 1, so 3 kills
    ''' read 1.3.
    ''' </summary>
    Dim multiplier As Double
    ''' <summary>
    ''' distanceMN is the straight-line distance from missile M to enemy N. All ten are recomputed
    ''' each call before targeting.
    ''' </summary>
    Dim distance11 As Double
    Dim distance12 As Double
    Dim distance13 As Double
    Dim distance14 As Double
    Dim distance15 As Double
    Dim distance21 As Double
    Dim distance22 As Double
    Dim distance23 As Double
    Dim distance24 As Double
    Dim distance25 As Double
    Dim missleexplosioncount1 As Double
    Dim missleexplosioncount2 As Double
    ''' <summary>
    ''' Vertical acceleration applied by the movement keys, computed as 125 + speed * 25.
    ''' </summary>
    Dim shipspeed As Double
    ''' <summary>
    ''' Vertical speed cap, computed as speed * 1.5 + 20.
    ''' </summary>
    Dim shipmaxspeed As Double
    ''' <summary>
    ''' Lifetimes of the enemy damage texts, adding 0.1 per call. Above 2, the text is hidden.
    ''' </summary>
    Dim enemy1hitcounter As Double
    Dim enemy2hitcounter As Double
    Dim enemy3hitcounter As Double
    Dim enemy4hitcounter As Double
    Dim enemy5hitcounter As Double
    ''' <summary>
    ''' Damage per enemy shot, recomputed each call as 3 / (armor * 0.2 + 1).
    ''' </summary>
    Dim enemydmg As Double
    ''' <summary>
    ''' Lifetime of the player damage text, adding 0.1 per call. Above 5, the text is hidden.
    ''' </summary>
    Dim playerhitcounter As Double
    ''' <summary>
    ''' Reload progress, adding 0.1 per call while the clip is not loaded. At 5, the clip refills.
    ''' </summary>
    Dim reloadcounter As Double

    ''' <summary>
    ''' Scene loaded from leveleight.scnx. It is removed as a whole with RemoveScene at level end.
    ''' </summary>
    Dim levelScene As FlatRedBall.Scene


    ''' <summary>
    ''' HUD and floating texts. Each text fetched in CustomInitialize is removed individually at
    ''' level end.
    ''' </summary>
    Dim scoretext As FlatRedBall.Graphics.Text
    Dim scoretext1 As FlatRedBall.Graphics.Text
    Dim multipliertext As FlatRedBall.Graphics.Text
    Dim multiplierX As FlatRedBall.Graphics.Text
    Dim playingsong As FlatRedBall.Graphics.Text
    Dim addedscoretext As FlatRedBall.Graphics.Text
    Dim enemy1dmg As FlatRedBall.Graphics.Text
    Dim enemy2dmg As FlatRedBall.Graphics.Text
    Dim enemy3dmg As FlatRedBall.Graphics.Text
    Dim enemy4dmg As FlatRedBall.Graphics.Text
    Dim enemy5dmg As FlatRedBall.Graphics.Text
    Dim playerdmgtxt As FlatRedBall.Graphics.Text
    Dim speeddisplaytxt As FlatRedBall.Graphics.Text
    Dim speedtxt As FlatRedBall.Graphics.Text

    'Sounds
    Dim lazer As Microsoft.Xna.Framework.Audio.SoundEffect
    ''' <summary>
    ''' These sound effects are loaded through FlatRedBallServices.Load without a content manager
    ''' name. The two songs below are loaded with this screen's ContentManagerName.
    ''' </summary>
    Dim enemylazer As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim Death As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim Death2 As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim Death3 As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim playerhit As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim levelfail As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim turnon As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim turnoff As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim poweron As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim reflect As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim clipemty As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim reload As Microsoft.Xna.Framework.Audio.SoundEffect
    Dim misslefired As Microsoft.Xna.Framework.Audio.SoundEffect
    ''' <summary>
    ''' Songs played through MediaPlayer with IsRepeating turned on. songlength, not the end of the
    ''' track, decides when a new pick is made.
    ''' </summary>
    Dim choir As Microsoft.Xna.Framework.Media.Song
    Dim ofstarsandmadness As Microsoft.Xna.Framework.Media.Song

    ''' <summary>
    ''' Sixty small stars. VB array bounds are inclusive, so the array has indexes 0 to 60; the
    ''' loops fill and wrap indexes 1 to 60.
    ''' </summary>
    Dim stars(60) As Sprite
    Dim s As Integer
    Dim ssSpeed As Integer = 2

    ''' <summary>
    ''' Shared by every instance of this screen. It records that static content was loaded with the
    ''' global content manager.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#End Region

    ''' <summary>
    ''' Registers the screen with the base Screen under the name "level8".
    ''' </summary>
    Public Sub New()

        MyBase.New("level8")

    End Sub

    ''' <summary>
    ''' Static content is checked and loaded before base initialization. CustomInitialize runs only
    ''' through AddToManagers, so when addToManagers is False none of the level's sprites are
    ''' fetched until AddToManagers is called.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal addToManagers As Boolean)

        LoadStaticContent(Me.ContentManagerName)

        PostInitialize()
        MyBase.Initialize(addToManagers)

        If addToManagers Then
            Me.AddToManagers()
        End If

    End Sub

    ''' <summary>
    ''' Order of work: base registration, then the bottom-up hook, then CustomInitialize, which
    ''' loads the scene and sets the starting state.
    ''' </summary>
    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()

        AddToManagersBottomUp()
        CustomInitialize()

    End Sub


    ''' <summary>
    ''' Base activity runs before the level logic. After MoveToScreen has marked this screen's
    ''' activity finished, CustomActivity is skipped.
    ''' </summary>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not IsPaused Then


        Else


        End If

        MyBase.Activity(firstTimeCalled)

        If Not IsActivityFinished Then
            CustomActivity(firstTimeCalled)
        End If

    End Sub

    ''' <summary>
    ''' Base teardown runs before the custom hook.
    ''' </summary>
    Public Overrides Sub Destroy()

        MyBase.Destroy()

        CustomDestroy()

    End Sub

    ''' <summary>
    ''' The ShapeManager flag is saved, forced to True and then restored, so the global setting is
    ''' the same on exit as on entry.
    ''' </summary>
    Public Overridable Sub PostInitialize()


        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True

        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
    End Sub

    Public Overridable Sub AddToManagersBottomUp()

    End Sub

    Public Overridable Sub ConvertToManuallyUpdated()


    End Sub

    ''' <summary>
    ''' A load with the global content manager sets the shared flag, and any later load with a
    ''' different content manager then throws. The reverse order, a non-global load followed by a
    ''' global one, passes.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)

        If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If

        CustomLoadStaticContent(contentManagerName)

    End Sub

    <Obsolete("Use GetFile instead")> _
    Public Shared Function GetStaticMember(ByVal memberName As String) As Object

        Return Nothing
    End Function

    Public Shared Function GetFile(ByVal memberName As String) As Object

        Return Nothing
    End Function

    Private Function GetMember(ByVal memberName As String) As Object

        Return Nothing
    End Function

    ''' <summary>
    ''' Fetches every sprite, text and sound for the level and seeds the run state. It also zeroes
    ''' the shared score and killcount and sets songcount to 1, so whatever those held from a
    ''' previous level is replaced here.
    ''' </summary>
    Private Sub CustomInitialize()

        'loading scene

        levelScene = tool.loadScene("Content\\levels\\leveleight.scnx", ContentManagerName)

        'loading sprites
        If globalVariables.currentship = 1 Then
            ' currentship values 1 and 11 swap which of the two ship sprites becomes Character.
            ' Only Character gets X 8 and a collision rectangle. Any other value of currentship
            ' assigns neither field.
            Character = tool.loadSprite("ship11")
            Character.X = 8
            tool.mapCollisionRectangle(Character)
            extraship = tool.loadSprite("ship111")

        ElseIf globalVariables.currentship = 11 Then
            Character = tool.loadSprite("ship111")
            Character.X = 8
            tool.mapCollisionRectangle(Character)
            extraship = tool.loadSprite("ship11")

        End If

        ' Sprites tested with CollideAgainst get a collision rectangle here. The enemy explosions,
        ' bars, overlays and background pieces are never collision-tested and get none.
        reflector = tool.loadSprite("sheild1")
        tool.mapCollisionRectangle(reflector)

        bullet1 = tool.loadSprite("bullet1")
        tool.mapCollisionRectangle(bullet1)

        bullet2 = tool.loadSprite("bullet2")
        tool.mapCollisionRectangle(bullet2)

        bullet3 = tool.loadSprite("bullet3")
        tool.mapCollisionRectangle(bullet3)

        bullet4 = tool.loadSprite("bullet4")
        tool.mapCollisionRectangle(bullet4)

        bullet5 = tool.loadSprite("bullet5")
        tool.mapCollisionRectangle(bullet5)

        bullet7 = tool.loadSprite("bullet7")
        tool.mapCollisionRectangle(bullet7)

        bullet8 = tool.loadSprite("bullet8")
        tool.mapCollisionRectangle(bullet8)

        bullet9 = tool.loadSprite("bullet9")
        tool.mapCollisionRectangle(bullet9)

        bullet10 = tool.loadSprite("bullet10")
        tool.mapCollisionRectangle(bullet10)

        bullet11 = tool.loadSprite("bullet11")
        tool.mapCollisionRectangle(bullet11)

        ' Missile sprite names are capitalised, unlike the other lookups; the name must match the
        ' scene's sprite name as written.
        missle1 = tool.loadSprite("Missle1")
        tool.mapCollisionRectangle(missle1)

        missle2 = tool.loadSprite("Missle2")
        tool.mapCollisionRectangle(missle2)

        enemy1 = tool.loadSprite("enemyship1")
        tool.mapCollisionRectangle(enemy1)

        enemy2 = tool.loadSprite("enemyship2")
        tool.mapCollisionRectangle(enemy2)

        enemy3 = tool.loadSprite("enemyship3")
        tool.mapCollisionRectangle(enemy3)

        enemy4 = tool.loadSprite("enemyship4")
        tool.mapCollisionRectangle(enemy4)

        enemy5 = tool.loadSprite("enemyship5")
        tool.mapCollisionRectangle(enemy5)

        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01")
        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")
        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")
        enemyexplosion4 = tool.loadSprite("enemyshipexplosion4")
        enemyexplosion5 = tool.loadSprite("enemyshipexplosion5")

        ' Missile blasts get collision rectangles because their overlap with enemies is what deals
        ' missile damage.
        missleexplosion1 = tool.loadSprite("Missleexplosion1")
        tool.mapCollisionRectangle(missleexplosion1)

        missleexplosion2 = tool.loadSprite("Missleexplosion2")
        tool.mapCollisionRectangle(missleexplosion2)

        ' HUD bars are fetched here and driven only through CurrentFrameIndex, after their
        ' animation is turned off below.
        healthbar = tool.loadSprite("healthbar2")
        reflectorbar = tool.loadSprite("Reflectorbar1")
        ammobar = tool.loadSprite("ammobar1")

        galaxy1 = tool.loadSprite("galaxy1")
        galaxy2 = tool.loadSprite("galaxy2")

        star1 = tool.loadSprite("star1")
        star2 = tool.loadSprite("star2")
        star3 = tool.loadSprite("star3")
        star4 = tool.loadSprite("star4")
        star5 = tool.loadSprite("star5")
        star6 = tool.loadSprite("star6")
        star7 = tool.loadSprite("star7")
        star8 = tool.loadSprite("star8")
        star9 = tool.loadSprite("star9")
        star10 = tool.loadSprite("star10")
        star11 = tool.loadSprite("star11")
        star12 = tool.loadSprite("star12")
        star13 = tool.loadSprite("star13")
        star14 = tool.loadSprite("star14")
        star15 = tool.loadSprite("star15")

        ' The clock reuses the sprite named bullet6; no player or enemy bullet slot uses that
        ' name.
        timer = tool.loadSprite("bullet6")

        armor1 = tool.loadSprite("armor1")
        armor2 = tool.loadSprite("armor2")
        armor3 = tool.loadSprite("armor3")
        armor4 = tool.loadSprite("armor4")
        armor5 = tool.loadSprite("armor5")
        damage1 = tool.loadSprite("damage1")
        damage2 = tool.loadSprite("damage2")
        damage3 = tool.loadSprite("damage3")
        damage4 = tool.loadSprite("damage4")
        damage5 = tool.loadSprite("damage5")
        speed1 = tool.loadSprite("speed1")
        speed2 = tool.loadSprite("speed2")
        speed3 = tool.loadSprite("speed3")
        speed4 = tool.loadSprite("speed4")
        speed5 = tool.loadSprite("speed5")

        uibg = tool.loadSprite("uibg1")
        rocketlauncher = tool.loadSprite("rocketlauncher1")

        ' Each small star moves right at a fixed 5 units per second, unlike the larger stars whose
        ' speed is randomised below.
        For s As Integer = 1 To 60
            stars(s) = tool.loadSprite("smallstar" & s)
            stars(s).XVelocity = 5
        Next

        'loading sound effects

        lazer = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//lazer")
        ' All sound effects come from content/levels. The two songs that follow pass
        ' ContentManagerName, so they belong to this screen's content manager rather than the
        ' default one.
        enemylazer = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//enemylazer")
        Death = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//death")
        Death2 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//death2")
        Death3 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//death3")
        playerhit = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//playerhit")
        levelfail = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//levelfail")
        turnon = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//turnon")
        turnoff = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//turnoff")
        poweron = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//poweron")
        reflect = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//reflect")
        clipemty = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//clipemty")
        reload = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//reload")
        misslefired = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//misslefired")
        choir = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//choir", ContentManagerName)
        ofstarsandmadness = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//OfStarsAndMadness", ContentManagerName)


        ' Texts are fetched by name. addedscoretext is declared but has no lookup here.
        scoretext = tool.loadText("score")
        scoretext1 = tool.loadText("Scoretext")
        multipliertext = tool.loadText("multiplier")
        multiplierX = tool.loadText("x")
        playingsong = tool.loadText("songplaying")
        enemy1dmg = tool.loadText("enemy1dmg")
        enemy2dmg = tool.loadText("enemy2dmg")
        enemy3dmg = tool.loadText("enemy3dmg")
        enemy4dmg = tool.loadText("enemy4dmg")
        enemy5dmg = tool.loadText("enemy5dmg")
        playerdmgtxt = tool.loadText("playerdmg")
        speeddisplaytxt = tool.loadText("speeddisplaytxt")
        speedtxt = tool.loadText("speedtxt")

        ' Animation is off at start, so explosions stay on their first frame until a hit turns
        ' them on.
        enemyexplosion1.Animate = False
        enemyexplosion2.Animate = False
        enemyexplosion3.Animate = False
        enemyexplosion4.Animate = False
        enemyexplosion5.Animate = False
        missleexplosion1.Animate = False
        missleexplosion2.Animate = False

        ' Bars never animate on their own; the per-call cascades set their frames directly.
        reflectorbar.Animate = False
        ammobar.Animate = False
        healthbar.Animate = False

        ' Random.Next treats its upper bound as exclusive, so each starting speed is an integer
        ' from 5 to 10.
        enemy1.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy4.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy5.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        ' Galaxies and the fifteen larger stars get the same random 5 to 10 speeds, which gives a
        ' layered drift against the fixed-speed small stars.
        galaxy1.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        galaxy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        star1.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star2.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star3.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star4.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star5.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star6.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star7.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star8.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star9.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star10.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star11.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star12.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star13.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star14.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        star15.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        ' The clock moves at a fixed 5, so its sweep from 0 to past 10 takes about two seconds.
        timer.XVelocity = 5

        ' Starting run state: full health of 10, a multiplier of 0 (displayed as 1), a charged
        ' shield and a full clip of 5.
        health = 10
        ' Score is shared through globalVariables and zeroed here; the win check compares it with
        ' 900.
        globalVariables.score = 0
        multiplier = 0
        reflectortrue = True
        cliploaded = True
        clip = 5
        ' The song timer threshold is one song length.
        globalVariables.songcount = 1
        ' The shared kill count restarts at 0 for this level and rises by one per destroyed enemy.
        globalVariables.killcount = 0
        ' Each enemy starts with 10 hit points, matching the value restored on respawn.
        enemy1health = 10
        enemy2health = 10
        enemy3health = 10
        enemy4health = 10
        enemy5health = 10

    End Sub


    ''' <summary>
    ''' The whole level step, run in this order: background wrap, upgrade overlays, speed readout,
    ''' music, score display, movement, shield, wrapping, player fire and reload, missiles, laser
    ''' hits, enemy shots on the player, ship and enemy collisions, reflections, damage texts, kills
    ''' and respawns, shot cancelling, explosions, health bar, background wrap, enemy fire, and
    ''' finally the win and loss checks. Later blocks see values changed earlier in the same call.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        ' Small stars wrap from X above 23 to exactly -23, with no randomness.
        For s As Integer = 1 To 60
            If stars(s).X > 23 Then
                stars(s).X = -23
            End If
        Next

        ' Recomputed on every call, so an upgrade to globalVariables.damage takes effect at once.
        ' A damage level of 0 gives 1 point per hit.
        playerdmg = globalVariables.damage + 1


        ' Tier ranges are 1-2, 3-5, 6-8, 9-11 and 12-16. An armor level of 7 shows the third
        ' overlay, while 0 or anything from 17 up shows none. Because the ranges do not overlap,
        ' at most one armor overlay sits on the ship.
        If globalVariables.armor >= 1 And globalVariables.armor < 3 Then
            armor1.X = Character.X
            armor1.Y = Character.Y
        Else
            armor1.X = 50
        End If

        If globalVariables.armor >= 3 And globalVariables.armor < 6 Then
            armor2.X = Character.X
            armor2.Y = Character.Y
        Else
            armor2.X = 50
        End If

        If globalVariables.armor >= 6 And globalVariables.armor < 9 Then
            armor3.X = Character.X
            armor3.Y = Character.Y
        Else
            armor3.X = 50
        End If

        If globalVariables.armor >= 9 And globalVariables.armor < 12 Then
            armor4.X = Character.X
            armor4.Y = Character.Y
        Else
            armor4.X = 50
        End If

        If globalVariables.armor >= 12 And globalVariables.armor < 17 Then
            armor5.X = Character.X
            armor5.Y = Character.Y
        Else
            armor5.X = 50
        End If

        ' The same five tier ranges are applied to globalVariables.damage.
        If globalVariables.damage >= 1 And globalVariables.damage < 3 Then
            damage1.X = Character.X
            damage1.Y = Character.Y
        Else
            damage1.X = 50
        End If

        If globalVariables.damage >= 3 And globalVariables.damage < 6 Then
            damage2.X = Character.X
            damage2.Y = Character.Y
        Else
            damage2.X = 50
        End If

        If globalVariables.damage >= 6 And globalVariables.damage < 9 Then
            damage3.X = Character.X
            damage3.Y = Character.Y
        Else
            damage3.X = 50
        End If

        If globalVariables.damage >= 9 And globalVariables.damage < 12 Then
            damage4.X = Character.X
            damage4.Y = Character.Y
        Else
            damage4.X = 50
        End If

        If globalVariables.damage >= 12 And globalVariables.damage < 17 Then
            damage5.X = Character.X
            damage5.Y = Character.Y
        Else
            damage5.X = 50
        End If

        ' The same five tier ranges are applied to globalVariables.speed.
        If globalVariables.speed >= 1 And globalVariables.speed < 3 Then
            speed1.X = Character.X
            speed1.Y = Character.Y
        Else
            speed1.X = 50
        End If

        If globalVariables.speed >= 3 And globalVariables.speed < 6 Then
            speed2.X = Character.X
            speed2.Y = Character.Y
        Else
            speed2.X = 50
        End If

        If globalVariables.speed >= 6 And globalVariables.speed < 9 Then
            speed3.X = Character.X
            speed3.Y = Character.Y
        Else
            speed3.X = 50
        End If

        If globalVariables.speed >= 9 And globalVariables.speed < 12 Then
            speed4.X = Character.X
            speed4.Y = Character.Y
        Else
            speed4.X = 50
        End If

        If globalVariables.speed >= 12 And globalVariables.speed < 17 Then
            speed5.X = Character.X
            speed5.Y = Character.Y
        Else
            speed5.X = 50
        End If

        ' The launcher tracks the ship only while rockets is True. When rockets is False, the
        ' sprite is left wherever it last was.
        If globalVariables.rockets = True Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If

        ' displaying ship YVelocity

        characterspeed = Character.YVelocity
        ' characterspeed is an Integer, so the velocity was rounded (ties to even) before display.
        ' Any speed strictly between -3 and 3 then shows as 0; for example, 2.6 would otherwise
        ' read 3.
        speeddisplaytxt.DisplayText = characterspeed
        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If

        'Streaming songs

        If globalVariables.songplaying = False Then
            ' Next(0, 3) yields 0, 1 or 2. Resetting TimeManager.CurrentTime to 0 makes it measure
            ' time since this pick, which the switch check below compares with songlength. A pick
            ' of 0 leaves songplaying False, so this block runs again on the next call.
            songchoice = FlatRedBallServices.Random.Next(0, 3)
            TimeManager.CurrentTime = 0
            songstart = True
        End If
        ' Track 1 plays on a loop with songlength 190, and the label shows its title.
        If songchoice = 1 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(ofstarsandmadness)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - sample_artist - Simple"
            globalVariables.songlength = 190
        End If
        ' Track 2 plays on a loop with songlength 270.
        If songchoice = 2 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(choir)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - sample_artist - Simple"
            globalVariables.songlength = 270

        End If
        ' Label cycle: the label slides down at 2 after a pick, stops once it is below Y 15, rests
        ' for about 50 calls (5 / 0.1), slides back up at 2, and stops once it is above Y 24.
        If songstart = True Then
            playingsong.YVelocity = -2
            songstart = False
        End If
        If playingsong.Y < 15 Then
            songlabledowntime = songlabledowntime + 0.1
            playingsong.YVelocity = 0
        End If
        If songlabledowntime > 5 Then
            playingsong.YVelocity = 2
            songlabledowntime = 0
        End If
        If playingsong.Y > 24 Then
            playingsong.YVelocity = 0
        End If
        ' The switch happens once CurrentTime passes songlength. With the 190-second track, the
        ' next pick comes after 190 seconds of game time.
        If TimeManager.CurrentTime > globalVariables.songlength Then
            ' Clearing songplaying makes the next call pick again and reset the clock. A new pick
            ' of 1 or 2 restarts playback even when it is the same track. songcount rises by one
            ' for each switch.
            globalVariables.songplaying = False
            globalVariables.songcount = globalVariables.songcount + 1

        End If

        ' displaying score and game-play timers

        scoretext.DisplayText = globalVariables.score
        ' Refreshed on every call. With multiplier 3 the text reads 1.3; with 0 it reads 1.
        multipliertext.DisplayText = multiplier * 0.1 + 1

        'Basic controls

        shipspeed = 125 + globalVariables.speed * 25
        ' Speed upgrades raise both the acceleration (125 + speed * 25) and the cap (speed * 1.5 +
        ' 20). A speed level of 4 gives acceleration 225 and a cap of 26.
        shipmaxspeed = globalVariables.speed * 1.5 + 20

        ' Up takes priority over Down when both are held. With neither key held, YAcceleration
        ' keeps its last value until the braking blocks below replace it.
        If tool.isKeyPressed(Keys.Up) Then
            Character.YAcceleration = shipspeed
        ElseIf tool.isKeyPressed(Keys.Down) Then
            Character.YAcceleration = -shipspeed
        End If

        ' Braking: once the key for the current direction is released and speed is past 1.9,
        ' acceleration is reversed to slow the ship. Moving down at -10 with Down released sets
        ' YAcceleration to +shipspeed.
        If Not tool.isKeyPressed(Keys.Down) And Character.YVelocity < -1.9 Then
            Character.YAcceleration = shipspeed
        End If

        If Not tool.isKeyPressed(Keys.Up) And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed
        End If

        ' Dead zone: together with the next block, this zeroes any velocity between -2 and 2
        ' unless both Up and Down are held, because each block only requires one of the two keys
        ' to be released.
        If Character.YVelocity < 2 And Character.YVelocity > -2 And Not tool.isKeyPressed(Keys.Up) Then
            Character.YVelocity = 0
        End If

        If Character.YVelocity > -2 And Character.YVelocity < 2 And Not tool.isKeyPressed(Keys.Down) Then
            Character.YVelocity = 0
        End If

        ' The clamp runs after every acceleration choice, so the ship never exceeds ±shipmaxspeed
        ' at the end of a call.
        If Character.YVelocity > shipmaxspeed Then
            Character.YVelocity = shipmaxspeed
        End If

        If Character.YVelocity < -shipmaxspeed Then
            Character.YVelocity = -shipmaxspeed
        End If

        ' reflector

        If tool.isKeyPushed(Keys.A) And reflectorpower = False And reflectortrue = True Then
            ' A raises the shield only when it is charged and not already up, so pressing A during
            ' uptime or recharge has no effect.
            poweron.Play()
            reflectorpower = True
        End If

        ' Full bar at frame 20 while charged; the countdown below overrides this during uptime.
        If reflectortrue = True Then
            reflectorbar.CurrentFrameIndex = 20
        End If

        ' Uptime grows by 0.1 per call, and the shield follows the ship 2 units to its left, the
        ' side from which enemy shots arrive.
        If reflectorpower = True Then
            reflectortime = reflectortime + 0.1
            reflector.X = Character.X - 2
            reflector.Y = Character.Y
        End If

        ' After about 22 calls of uptime, the shield is parked, its bar is emptied and recharging
        ' begins. Resetting reflectortime keeps the countdown blocks below from firing.
        If reflectortime > 2.1 Then
            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = False
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = False
        End If

        ' Recharge takes about 82 calls (8.1 / 0.1) before reflectortrue returns and A works
        ' again.
        If reflectortrue = False Then
            reflectorcooldown = reflectorcooldown + 0.1
        End If

        If reflectorcooldown > 8.1 Then
            turnon.Play()
            reflectortrue = True
            reflectorcooldown = 0
        End If

        ' Countdown: each later test overrides the earlier ones, so the highest threshold passed
        ' wins. At reflectortime 0.35 the bar shows frame 18; past 2 it shows frame 1.
        If reflectortime > 0.1 Then
            reflectorbar.CurrentFrameIndex = 20
        End If

        If reflectortime > 0.2 Then
            reflectorbar.CurrentFrameIndex = 19
        End If

        If reflectortime > 0.3 Then
            reflectorbar.CurrentFrameIndex = 18
        End If

        If reflectortime > 0.4 Then
            reflectorbar.CurrentFrameIndex = 17
        End If
        If reflectortime > 0.5 Then
            reflectorbar.CurrentFrameIndex = 16
        End If

        If reflectortime > 0.6 Then
            reflectorbar.CurrentFrameIndex = 15
        End If

        If reflectortime > 0.7 Then
            reflectorbar.CurrentFrameIndex = 14
        End If

        If reflectortime > 0.8 Then
            reflectorbar.CurrentFrameIndex = 13
        End If

        If reflectortime > 0.9 Then
            reflectorbar.CurrentFrameIndex = 12
        End If

        If reflectortime > 1 Then
            reflectorbar.CurrentFrameIndex = 11
        End If
        If reflectortime > 1.1 Then
            reflectorbar.CurrentFrameIndex = 10
        End If
        If reflectortime > 1.2 Then
            reflectorbar.CurrentFrameIndex = 9
        End If
        If reflectortime > 1.3 Then
            reflectorbar.CurrentFrameIndex = 8
        End If
        If reflectortime > 1.4 Then
            reflectorbar.CurrentFrameIndex = 7
        End If
        If reflectortime > 1.5 Then
            reflectorbar.CurrentFrameIndex = 6
        End If
        If reflectortime > 1.6 Then
            reflectorbar.CurrentFrameIndex = 5
        End If
        If reflectortime > 1.7 Then
            reflectorbar.CurrentFrameIndex = 4
        End If
        If reflectortime > 1.8 Then
            reflectorbar.CurrentFrameIndex = 3
        End If
        If reflectortime > 1.9 Then
            reflectorbar.CurrentFrameIndex = 2
        End If
        If reflectortime > 2 Then
            reflectorbar.CurrentFrameIndex = 1
        End If

        'collisions/timers with different sprites

        If Character.Y > 20 Then
            ' Vertical wrap: a ship above 20 reappears at -9, and one below -9 reappears at 20.
            ' The band is therefore not centred on 0.
            Character.Y = -9
        ElseIf Character.Y < -9 Then
            Character.Y = 20
        End If

        ' An enemy that crosses X 22 returns to X -25 with its Y, health and velocity unchanged.
        If enemy1.X > 22 Then
            enemy1.X = -25

        End If
        If enemy2.X > 22 Then
            enemy2.X = -25

        End If

        If enemy3.X > 22 Then
            enemy3.X = -25

        End If

        If enemy4.X > 22 Then
            enemy4.X = -25

        End If

        If enemy5.X > 22 Then
            enemy5.X = -25

        End If


        ' Firing uses the first free slot in the order bullet1 to bullet5 (X above 8), and the
        ' ElseIf chain limits it to one shot per push. Shots start 2 units left of the ship and
        ' fly left at 100. Nothing fires while the clip is empty or reloading.
        If tool.isKeyPushed(Keys.S) = True And bullet1.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet1.X = Character.X - 2
            bullet1.Y = Character.Y
            bullet1.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) = True And bullet2.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet2.X = Character.X - 2
            bullet2.Y = Character.Y
            bullet2.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
        ElseIf tool.isKeyPushed(Keys.S) = True And bullet3.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet3.X = Character.X - 2
            bullet3.Y = Character.Y
            bullet3.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) = True And bullet4.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet4.X = Character.X - 2
            bullet4.Y = Character.Y
            bullet4.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) = True And bullet5.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet5.X = Character.X - 2
            bullet5.Y = Character.Y
            bullet5.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
        End If


        'reloading/cliploaded and displaying ammo bar
        If tool.isKeyPushed(Keys.R) Then
            ' R discards any shots left and starts a full reload, even when the clip is only
            ' partly used.
            reload.Play()
            cliploaded = False
            clip = 0
        End If
        ' Firing the last shot also starts a reload, through this check on the same call.
        If clip = 0 Then
            cliploaded = False
        End If
        ' The empty sound plays only on the first reloading call, because reloadcounter becomes
        ' 0.1 right after it.
        If reloadcounter = 0 And cliploaded = False Then
            clipemty.Play()
        End If
        If cliploaded = False Then
            reloadcounter = reloadcounter + 0.1
        End If
        ' After about 50 reloading calls the clip refills to 5 and the counter goes back to 0.
        If reloadcounter >= 5 Then
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0
        End If
        ' The ammo bar frame equals clip for each of the values 0 to 5.
        If clip = 5 Then
            ammobar.CurrentFrameIndex = 5
        End If

        If clip = 4 Then
            ammobar.CurrentFrameIndex = 4
        End If
        If clip = 3 Then
            ammobar.CurrentFrameIndex = 3
        End If
        If clip = 2 Then
            ammobar.CurrentFrameIndex = 2
        End If
        If clip = 1 Then
            ammobar.CurrentFrameIndex = 1
        End If
        If clip = 0 Then
            ammobar.CurrentFrameIndex = 0
        End If

        'Missle controls

        'Math

        distance11 = System.Math.Sqrt((missle1.X - enemy1.X) * (missle1.X - enemy1.X) + (missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y))
        ' Distances from missile 1 to enemies 2 to 5 are computed with the same formula. They are
        ' calculated even while the missiles are parked, but the picks below ignore them unless
        ' misslecheck is True.
        distance12 = System.Math.Sqrt((missle1.X - enemy2.X) * (missle1.X - enemy2.X) + (missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y))
        distance13 = System.Math.Sqrt((missle1.X - enemy3.X) * (missle1.X - enemy3.X) + (missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y))
        distance14 = System.Math.Sqrt((missle1.X - enemy4.X) * (missle1.X - enemy4.X) + (missle1.Y - enemy4.Y) * (missle1.Y - enemy4.Y))
        distance15 = System.Math.Sqrt((missle1.X - enemy5.X) * (missle1.X - enemy5.X) + (missle1.Y - enemy5.Y) * (missle1.Y - enemy5.Y))

        ' The same five distances are computed for missle2, which picks its target independently
        ' of missle1.
        distance21 = System.Math.Sqrt((missle2.X - enemy1.X) * (missle2.X - enemy1.X) + (missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y))
        distance22 = System.Math.Sqrt((missle2.X - enemy2.X) * (missle2.X - enemy2.X) + (missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y))
        distance23 = System.Math.Sqrt((missle2.X - enemy3.X) * (missle2.X - enemy3.X) + (missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y))
        distance24 = System.Math.Sqrt((missle2.X - enemy4.X) * (missle2.X - enemy4.X) + (missle2.Y - enemy4.Y) * (missle2.Y - enemy4.Y))
        distance25 = System.Math.Sqrt((missle2.X - enemy5.X) * (missle2.X - enemy5.X) + (missle2.Y - enemy5.Y) * (missle2.Y - enemy5.Y))

        ' Missle tracking code


        If globalVariables.rocketson = True Then

            ' A launch requires rocketson and both missiles parked (X above 11). The pair starts
            ' one unit left of the ship, one unit above and one below it, accelerates left at 20,
            ' and opens both target searches.
            If tool.isKeyPushed(Keys.D) = True And missle1.X > 11 And missle2.X > 11 Then
                misslefired.Play()
                missle1.X = Character.X - 1
                missle1.Y = Character.Y + 1
                missle2.X = Character.X - 1
                missle2.Y = Character.Y - 1

                missle1.XAcceleration = -20
                missle2.XAcceleration = -20
                misslecheck = True
                seekingtarget1 = True
                seekingtarget2 = True
            End If


            ' Each missile picks the enemy farthest from it, not the nearest. An enemy qualifies
            ' only when its distance is strictly greater than all four others and it is left of X
            ' 4. A tie, or a farthest enemy at X 4 or more, picks nothing; seekingtarget1 then stays
            ' True, so the choice is tried again next frame.
            If distance11 > distance12 And distance11 > distance13 And distance11 > distance14 And distance11 > distance15 And enemy1.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 1
                seekingtarget1 = False
            End If

            If distance12 > distance11 And distance12 > distance13 And distance12 > distance14 And distance12 > distance15 And enemy2.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 2
                seekingtarget1 = False

            End If

            If distance13 > distance11 And distance13 > distance12 And distance13 > distance14 And distance13 > distance15 And enemy3.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 3
                seekingtarget1 = False

            End If

            If distance14 > distance11 And distance14 > distance12 And distance14 > distance13 And distance14 > distance15 And enemy4.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 4
                seekingtarget1 = False

            End If
            If distance15 > distance11 And distance15 > distance12 And distance15 > distance13 And distance15 > distance14 And enemy5.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 5
                seekingtarget1 = False

            End If

            ' missle2 uses the same farthest-enemy rule on its own distances.
            If distance21 > distance22 And distance21 > distance23 And distance21 > distance24 And distance21 > distance25 And enemy1.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 1
                seekingtarget2 = False

            End If

            If distance22 > distance21 And distance22 > distance23 And distance22 > distance24 And distance22 > distance25 And enemy2.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 2
                seekingtarget2 = False

            End If

            If distance23 > distance21 And distance23 > distance22 And distance23 > distance24 And distance23 > distance25 And enemy3.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 3
                seekingtarget2 = False
            End If

            If distance24 > distance21 And distance24 > distance22 And distance24 > distance23 And distance24 > distance25 And enemy4.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 4
                seekingtarget2 = False

            End If
            If distance25 > distance21 And distance25 > distance22 And distance25 > distance23 And distance25 > distance24 And enemy5.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 5
                seekingtarget2 = False

            End If

            ' Equal targets bump target1 by one: 2 and 2 give 3, 0 and 0 give 1, and 5 and 5 give
            ' 6, which matches none of the steering tests. This check runs on every call,
            ' including while both missiles are parked.
            If target1 = target2 Then
                target1 = target1 + 1
            End If

            ' Steering is vertical only. The missile gets YVelocity -8 or +8 toward its target's Y
            ' and keeps its current value when the two Ys are equal; horizontal motion comes from
            ' the launch acceleration.
            If target1 = 1 And missle1.Y > enemy1.Y Then
                missle1.YVelocity = -8
            End If
            If target1 = 1 And missle1.Y < enemy1.Y Then
                missle1.YVelocity = 8
            End If
            If target1 = 2 And missle1.Y > enemy2.Y Then
                missle1.YVelocity = -8
            End If
            If target1 = 2 And missle1.Y < enemy2.Y Then
                missle1.YVelocity = 8
            End If
            If target1 = 3 And missle1.Y > enemy3.Y Then
                missle1.YVelocity = -8
            End If
            If target1 = 3 And missle1.Y < enemy3.Y Then
                missle1.YVelocity = 8
            End If
            If target1 = 4 And missle1.Y > enemy4.Y Then
                missle1.YVelocity = -8
            End If
            If target1 = 4 And missle1.Y < enemy4.Y Then
                missle1.YVelocity = 8
            End If
            If target1 = 5 And missle1.Y > enemy5.Y Then
                missle1.YVelocity = -8
            End If
            If target1 = 5 And missle1.Y < enemy5.Y Then
                missle1.YVelocity = 8
            End If

            ' missle2 is steered the same way using target2.
            If target2 = 1 And missle2.Y > enemy1.Y Then
                missle2.YVelocity = -8
            End If
            If target2 = 1 And missle2.Y < enemy1.Y Then
                missle2.YVelocity = 8
            End If
            If target2 = 2 And missle2.Y > enemy2.Y Then
                missle2.YVelocity = -8
            End If
            If target2 = 2 And missle2.Y < enemy2.Y Then
                missle2.YVelocity = 8
            End If
            If target2 = 3 And missle2.Y > enemy3.Y Then
                missle2.YVelocity = -8
            End If
            If target2 = 3 And missle2.Y < enemy3.Y Then
                missle2.YVelocity = 8
            End If
            If target2 = 4 And missle2.Y > enemy4.Y Then
                missle2.YVelocity = -8
            End If
            If target2 = 4 And missle2.Y < enemy4.Y Then
                missle2.YVelocity = 8
            End If
            If target2 = 5 And missle2.Y > enemy5.Y Then
                missle2.YVelocity = -8
            End If
            If target2 = 5 And missle2.Y < enemy5.Y Then
                missle2.YVelocity = 8
            End If

            ' On contact, the blast appears where the missile was, and the missile is parked with
            ' all motion cleared. Clearing misslecheck also stops the other missile's search if it
            ' has not yet picked a target.
            If missle1.CollideAgainst(enemy1) = True Then
                missleexplosion1.Animate = True
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False

            End If
            If missle1.CollideAgainst(enemy2) = True Then
                missleexplosion1.Animate = True
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False

            End If
            If missle1.CollideAgainst(enemy3) = True Then
                missleexplosion1.Animate = True
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False


            End If
            If missle1.CollideAgainst(enemy4) = True Then
                missleexplosion1.Animate = True
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False


            End If
            If missle1.CollideAgainst(enemy5) = True Then
                missleexplosion1.Animate = True
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False

            End If
            ' missle2 and its blast are handled the same way.
            If missle2.CollideAgainst(enemy1) = True Then
                missleexplosion2.Animate = True
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False

            End If
            If missle2.CollideAgainst(enemy2) = True Then
                missleexplosion2.Animate = True
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False

            End If
            If missle2.CollideAgainst(enemy3) = True Then
                missleexplosion2.Animate = True
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False

            End If
            If missle2.CollideAgainst(enemy4) = True Then
                missleexplosion2.Animate = True
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False

            End If
            If missle2.CollideAgainst(enemy5) = True Then
                missleexplosion2.Animate = True
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False

            End If
            ' A blast is parked once its animation passes frame 5 and is rewound to frame 0 for
            ' its next use.
            If missleexplosion1.CurrentFrameIndex > 5 Then
                missleexplosion1.X = 50
                missleexplosion1.CurrentFrameIndex = 0
                missleexplosion1.Animate = False

            End If

            If missleexplosion2.CurrentFrameIndex > 5 Then
                missleexplosion2.X = 50
                missleexplosion2.CurrentFrameIndex = 0
                missleexplosion2.Animate = False
            End If

            ' A missile that passes X -22 without a hit resets the kill streak and is parked as if
            ' it had hit.
            If missle1.X < -22 Then
                multiplier = 0
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False
            End If

            If missle2.X < -22 Then
                multiplier = 0
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False
            End If

            ' Blast damage: while a blast overlaps an enemy it deals playerdmg on every call, so a
            ' blast that stays over an enemy for several calls deals several hits. Each hit also
            ' parks the missile that made the blast and clears its target.
            If missleexplosion1.CollideAgainst(enemy1) = True Then
                enemy1health = enemy1health - playerdmg
                enemyhit1 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy2) = True Then
                enemy2health = enemy2health - playerdmg
                enemyhit2 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy3) = True Then
                enemy3health = enemy3health - playerdmg
                enemyhit3 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy4) = True Then
                enemy4health = enemy4health - playerdmg
                enemyhit4 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy5) = True Then
                enemy5health = enemy5health - playerdmg
                enemyhit5 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0

            End If

            ' The second blast works the same way. Blasts, lasers and collisions all subtract from
            ' the same health fields.
            If missleexplosion2.CollideAgainst(enemy1) = True Then
                enemy1health = enemy1health - playerdmg
                enemyhit1 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy2) = True Then
                enemy2health = enemy2health - playerdmg
                enemyhit2 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy3) = True Then
                enemy3health = enemy3health - playerdmg
                enemyhit3 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy4) = True Then
                enemy4health = enemy4health - playerdmg
                enemyhit4 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy5) = True Then
                enemy5health = enemy5health - playerdmg
                enemyhit5 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If



        End If

        'Lazer collide code


        'multiplier reset after lazer goes offscreen without hitting anything
        If bullet1.X < -23 Then
            ' A player laser past X -23 is a miss: the streak resets to 0 (displayed as 1), and
            ' the slot is parked at X 58 so it counts as free again.
            multiplier = 0
            multipliertext.DisplayText = multiplier * 0.1 + 1
            bullet1.XVelocity = 0
            bullet1.X = 58
            bulletcount = bulletcount - 1


        End If

        If bullet2.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = multiplier * 0.1 + 1
            bullet2.XVelocity = 0
            bullet2.X = 58
            bulletcount = bulletcount - 1

        End If

        If bullet3.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = multiplier * 0.1 + 1
            bullet3.XVelocity = 0
            bullet3.X = 58
            bulletcount = bulletcount - 1

        End If

        If bullet4.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = multiplier * 0.1 + 1
            bullet4.XVelocity = 0
            bullet4.X = 58
            bulletcount = bulletcount - 1

        End If

        If bullet5.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = multiplier * 0.1 + 1
            bullet5.XVelocity = 0
            bullet5.X = 58
            bulletcount = bulletcount - 1

        End If

        ' Each player laser is tested against all five enemies in turn. A hit deals playerdmg,
        ' flags the damage text and parks the laser. Because parking happens inside the block, the
        ' tests for later enemies in the same call check the laser at X 58 rather than where it
        ' hit.
        If bullet1.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True


            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True

            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True


            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True

            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        ' bullet2 to bullet5 repeat the same five tests and bookkeeping as bullet1.
        If bullet2.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1

        End If

        ' Enemy shots also damage any enemy they touch, using the player's damage value. They are
        ' parked at X 58, which is above 20, so that slot can fire again; bulletcount is not
        ' changed.
        If bullet7.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet7.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet7.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet7.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet7.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet8.X = 58
            bullet8.XVelocity = 0

        End If

        If bullet9.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet9.X = 58
            bullet9.XVelocity = 0

        End If

        If bullet10.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        If bullet10.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        If bullet10.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        If bullet10.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        If bullet10.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet10.X = 58
            bullet10.XVelocity = 0

        End If

        If bullet11.CollideAgainst(enemy1) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If

        If bullet11.CollideAgainst(enemy2) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If

        If bullet11.CollideAgainst(enemy3) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If

        If bullet11.CollideAgainst(enemy4) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If

        If bullet11.CollideAgainst(enemy5) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If

        'enemy beam collision  (ship hits bullet and or ship hits ship)

        enemydmg = 3 / (globalVariables.armor * 0.2 + 1)

        ' enemydmg = 3 / (armor * 0.2 + 1): armor 0 gives 3, armor 5 gives 1.5 and armor 10 gives
        ' 1. Health drops by the unrounded value, and the rounding to one decimal only affects the
        ' floating text and any later hit in this call. The hit parks the shot at X 50, which is
        ' above 20, so that enemy can fire again.
        If bullet7.CollideAgainst(Character) = True Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = System.Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True

            bullet7.X = 50
        End If
        ' bullet8 to bullet11 apply the same player-hit handling for the shots of enemy2 to
        ' enemy5.
        If bullet8.CollideAgainst(Character) = True Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = System.Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True

            bullet8.X = 50
        End If
        If bullet9.CollideAgainst(Character) = True Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = System.Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True
            bullet9.X = 50
        End If
        If bullet10.CollideAgainst(Character) = True Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = System.Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True
            bullet10.X = 50
        End If
        If bullet11.CollideAgainst(Character) = True Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = System.Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True
            bullet11.X = 50
        End If

        ' The player damage text floats for about 50 calls. A new hit moves the text but does not
        ' reset playerhitcounter, so during a run of hits the hide time is counted from the first
        ' one.
        If playerhitcheck = True Then
            playerhitcounter = playerhitcounter + 0.1
        End If

        If playerhitcounter > 5 Then
            playerhitcheck = False
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0
        End If


        'ships hitting ships

        If Character.CollideAgainst(enemy1) = True Then
            Character.YVelocity = -Character.YVelocity + 1
            collisionvelocity1 = Character.YVelocity
            Collisionenemy1 = True

        End If

        If Character.CollideAgainst(enemy2) = True Then
            Character.YVelocity = -Character.YVelocity + 1
            collisionvelocity2 = Character.YVelocity
            Collisionenemy2 = True
        End If
        If Character.CollideAgainst(enemy3) = True Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity3 = Character.YVelocity
            Collisionenemy3 = True

        End If
        If Character.CollideAgainst(enemy4) = True Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity4 = Character.YVelocity
            collisionenemy4 = True


        End If
        If Character.CollideAgainst(enemy5) = True Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity5 = Character.YVelocity
            collisionenemy5 = True


        End If

        ' A knocked enemy moves at minus the stored velocity plus 0.1 (a stored -9 gives 9.1),
        ' loses 0.1 of X speed each call, and spins at 10.
        If Collisionenemy1 = True Then
            enemy1.YVelocity = -collisionvelocity1 + 0.1
            enemy1.XVelocity = enemy1.XVelocity - 0.1
            enemy1.RotationZVelocity = 10
        End If
        If Collisionenemy2 = True Then
            enemy2.YVelocity = -collisionvelocity2 + 0.1
            enemy2.XVelocity = enemy2.XVelocity - 0.1
            enemy2.RotationZVelocity = 10
        End If
        If Collisionenemy3 = True Then
            enemy3.YVelocity = -collisionvelocity3 + 0.1
            enemy3.XVelocity = enemy3.XVelocity - 0.1
            enemy3.RotationZVelocity = 10
        End If
        If collisionenemy4 = True Then
            enemy4.YVelocity = -collisionvelocity4 + 0.1
            enemy4.XVelocity = enemy4.XVelocity - 0.1
            enemy4.RotationZVelocity = 10
        End If
        If collisionenemy5 = True Then
            enemy5.YVelocity = -collisionvelocity5 + 0.1
            enemy5.XVelocity = enemy5.XVelocity - 0.1
            enemy5.RotationZVelocity = 10
        End If

        'enemy leaving the play area

        If enemy1.Y > 11 Or enemy1.Y < -11 Then
            ' An enemy beyond Y ±11 takes playerdmg on every call it stays there, loses its
            ' knocked state and starts its explosion. Its Y velocity is cleared below, so it waits
            ' outside until its health reaches 0 and the respawn block returns it to a Y from -7
            ' to 10.
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True
        End If
        If enemy2.Y > 11 Or enemy2.Y < -11 Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True
        End If
        If enemy3.Y > 11 Or enemy3.Y < -11 Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True
        End If
        If enemy4.Y > 11 Or enemy4.Y < -11 Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = True
        End If
        If enemy5.Y > 11 Or enemy5.Y < -11 Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True
        End If
        ' Runs on every call for each enemy that is not knocked. Its X speed is re-rolled to 5 to
        ' 10 each call, vertical motion and spin stop, and its rotation is set back to the fixed
        ' angle.
        If Collisionenemy1 = False Then
            enemy1.XVelocity = FlatRedBallServices.Random.Next(5, 11)
            enemy1.RotationZVelocity = 0
            enemy1.YVelocity = 0
            enemy1.RotationZ = 4.713185
        End If
        If Collisionenemy2 = False Then
            enemy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)
            enemy2.RotationZVelocity = 0
            enemy2.YVelocity = 0
            enemy2.RotationZ = 4.713185
        End If
        If Collisionenemy3 = False Then
            enemy3.XVelocity = FlatRedBallServices.Random.Next(5, 11)
            enemy3.RotationZVelocity = 0
            enemy3.YVelocity = 0
            enemy3.RotationZ = 4.713185
        End If
        If collisionenemy4 = False Then
            enemy4.XVelocity = FlatRedBallServices.Random.Next(5, 11)
            enemy4.RotationZVelocity = 0
            enemy4.YVelocity = 0
            enemy4.RotationZ = 4.713185
        End If
        If collisionenemy5 = False Then
            enemy5.XVelocity = FlatRedBallServices.Random.Next(5, 11)
            enemy5.RotationZVelocity = 0
            enemy5.YVelocity = 0
            enemy5.RotationZ = 4.713185

        End If

        'pushing
        If Character.CollideAgainst(enemy1) = True And enemy1.X < 8 And Character.Y > enemy1.Y Then
            Character.Y = Character.Y + 1

        End If
        If Character.CollideAgainst(enemy2) = True And enemy2.X < 8 And Character.Y > enemy2.Y Then
            Character.Y = Character.Y + 1

        End If
        If Character.CollideAgainst(enemy3) = True And enemy3.X < 8 And Character.Y > enemy3.Y Then
            Character.Y = Character.Y + 1

        End If
        If Character.CollideAgainst(enemy4) = True And enemy4.X < 8 And Character.Y > enemy4.Y Then
            Character.Y = Character.Y + 1

        End If
        If Character.CollideAgainst(enemy5) = True And enemy5.X < 8 And Character.Y > enemy5.Y Then
            Character.Y = Character.Y + 1

        End If
        If Character.CollideAgainst(enemy1) = True And enemy1.X < 8 And Character.Y < enemy1.Y Then
            Character.Y = Character.Y - 1
        End If
        If Character.CollideAgainst(enemy2) = True And enemy2.X < 8 And Character.Y < enemy2.Y Then
            Character.Y = Character.Y - 1

        End If
        If Character.CollideAgainst(enemy3) = True And enemy3.X < 8 And Character.Y < enemy3.Y Then
            Character.Y = Character.Y - 1

        End If
        If Character.CollideAgainst(enemy4) = True And enemy4.X < 8 And Character.Y < enemy4.Y Then
            Character.Y = Character.Y - 1

        End If
        If Character.CollideAgainst(enemy5) = True And enemy5.X < 8 And Character.Y < enemy5.Y Then
            Character.Y = Character.Y - 1

        End If

        'enemy to enemy collision

        If enemy1.CollideAgainst(enemy2) = True Then
            ' Both enemies in a colliding pair take damage, because each pair is tested from both
            ' sides, such as enemy1 against enemy2 and enemy2 against enemy1. Only this first test
            ' plays the Death sound. A collision also ends any knocked state and starts the
            ' explosion.
            Death.Play()
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True

        End If
        If enemy1.CollideAgainst(enemy3) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True
        End If
        If enemy1.CollideAgainst(enemy4) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True
        End If
        If enemy1.CollideAgainst(enemy5) = True Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True
        End If
        If enemy2.CollideAgainst(enemy1) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True
        End If
        If enemy2.CollideAgainst(enemy3) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True

        End If
        If enemy2.CollideAgainst(enemy4) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True

        End If
        If enemy2.CollideAgainst(enemy5) = True Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True

        End If
        If enemy3.CollideAgainst(enemy1) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True
        End If
        If enemy3.CollideAgainst(enemy2) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True

        End If
        If enemy3.CollideAgainst(enemy4) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True

        End If
        If enemy3.CollideAgainst(enemy5) = True Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True

        End If
        If enemy4.CollideAgainst(enemy1) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = True
        End If
        If enemy4.CollideAgainst(enemy2) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = True

        End If
        If enemy4.CollideAgainst(enemy3) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = True

        End If
        If enemy4.CollideAgainst(enemy5) = True Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = True

        End If
        If enemy5.CollideAgainst(enemy1) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True
        End If
        If enemy5.CollideAgainst(enemy2) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True

        End If
        If enemy5.CollideAgainst(enemy3) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True

        End If
        If enemy5.CollideAgainst(enemy4) = True Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True

        End If

        ' reflector and bullet collision

        If bullet7.CollideAgainst(reflector) = True Then
            ' Reflection: the shot is moved 2 units left of the shield and its velocity is
            ' negated, so a shot moving right at 20 heads back left at -20, where the
            ' shot-versus-enemy tests can damage enemies. Moving it before reversing keeps a shot
            ' from being reversed again on the next call, provided 2 units clears the shield's
            ' collision rectangle.
            reflect.Play()
            bullet7.X = reflector.X - 2
            bullet7.XVelocity = -bullet7.XVelocity
        End If
        If bullet8.CollideAgainst(reflector) = True Then
            reflect.Play()
            bullet8.X = reflector.X - 2
            bullet8.XVelocity = -bullet8.XVelocity
        End If
        If bullet9.CollideAgainst(reflector) = True Then
            reflect.Play()
            bullet9.X = reflector.X - 2
            bullet9.XVelocity = -bullet9.XVelocity
        End If
        If bullet10.CollideAgainst(reflector) = True Then
            reflect.Play()
            bullet10.X = reflector.X - 2
            bullet10.XVelocity = -bullet10.XVelocity
        End If
        If bullet11.CollideAgainst(reflector) = True Then
            reflect.Play()
            bullet11.X = reflector.X - 2
            bullet11.XVelocity = -bullet11.XVelocity
        End If

        'enemy health damage text
        If enemyhit1 = True Then
            enemy1dmg.X = enemy1.X
            enemy1dmg.Y = enemy1.Y
            enemy1dmg.DisplayText = playerdmg
            enemy1dmg.YVelocity = 3
            enemyhit1 = False
            enemy1counterstr = True
        End If
        If enemyhit2 = True Then
            enemy2dmg.X = enemy2.X
            enemy2dmg.Y = enemy2.Y
            enemy2dmg.DisplayText = playerdmg
            enemy2dmg.YVelocity = 3
            enemyhit2 = False
            enemy2counterstr = True
        End If
        If enemyhit3 = True Then
            enemy3dmg.X = enemy3.X
            enemy3dmg.Y = enemy3.Y
            enemy3dmg.DisplayText = playerdmg
            enemy3dmg.YVelocity = 3
            enemyhit3 = False
            enemy3counterstr = True
        End If
        If enemyhit4 = True Then
            enemy4dmg.X = enemy4.X
            enemy4dmg.Y = enemy4.Y
            enemy4dmg.DisplayText = playerdmg
            enemy4dmg.YVelocity = 3
            enemyhit4 = False
            enemy4counterstr = True
        End If
        If enemyhit5 = True Then
            enemy5dmg.X = enemy5.X
            enemy5dmg.Y = enemy5.Y
            enemy5dmg.DisplayText = playerdmg
            enemy5dmg.YVelocity = 3
            enemyhit5 = False
            enemy5counterstr = True

        End If
        ' Lifetime counters run while the text is visible. Above 2, after about 21 calls, the text
        ' is parked at X 50. A hit during that time moves the text without resetting its counter.
        If enemy1counterstr = True Then
            enemy1hitcounter = enemy1hitcounter + 0.1
        End If
        If enemy2counterstr = True Then
            enemy2hitcounter = enemy2hitcounter + 0.1
        End If
        If enemy3counterstr = True Then
            enemy3hitcounter = enemy3hitcounter + 0.1
        End If
        If enemy4counterstr = True Then
            enemy4hitcounter = enemy4hitcounter + 0.1
        End If
        If enemy5counterstr = True Then
            enemy5hitcounter = enemy5hitcounter + 0.1
        End If
        If enemy1hitcounter > 2 Then
            enemy1dmg.X = 50
            enemy1dmg.YVelocity = 0
            enemy1hitcounter = 0
            enemy1counterstr = False
        End If
        If enemy2hitcounter > 2 Then
            enemy2dmg.X = 50
            enemy2dmg.YVelocity = 0
            enemy2hitcounter = 0
            enemy2counterstr = False
        End If
        If enemy3hitcounter > 2 Then
            enemy3dmg.X = 50
            enemy3dmg.YVelocity = 0
            enemy3hitcounter = 0
            enemy3counterstr = False
        End If
        If enemy4hitcounter > 2 Then
            enemy4dmg.X = 50
            enemy4dmg.YVelocity = 0
            enemy4hitcounter = 0
            enemy4counterstr = False
        End If
        If enemy5hitcounter > 2 Then
            enemy5dmg.X = 50
            enemy5dmg.YVelocity = 0
            enemy5hitcounter = 0
            enemy5counterstr = False
        End If

        ' resetting destroyed enemies and adding score
        If enemy1health <= 0 Then
            ' Kill: health refills to 10, and the same sprite respawns at X -25 with a random Y
            ' from -7 to 10; the explosion position is captured before the move. The multiplier
            ' rises first, then addedscore = 1 + multiplier * 0.1 is rounded to an Integer.
            ' Multiplier 4 gives 1.4, stored as 1; multiplier 6 gives 1.6, stored as 2.
            enemy1health = 10
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = True
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + 1 * (multiplier * 0.1)
            globalVariables.score = globalVariables.score + addedscore

            multipliertext.DisplayText = multiplier * 0.1 + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck1 = True
            enemy1.X = -25
            enemy1.Y = FlatRedBallServices.Random.Next(-7, 11)

        End If

        ' enemy2 to enemy5 go through the same kill, score and respawn steps.
        If enemy2health <= 0 Then
            enemy2health = 10
            Death.Play()
            explosionX2 = enemy2.X
            explosionY2 = enemy2.Y
            enemy2.Animate = True
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + 1 * (multiplier * 0.1)
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = multiplier * 0.1 + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck2 = True
            enemy2.X = -25
            enemy2.Y = FlatRedBallServices.Random.Next(-7, 11)

        End If

        If enemy3health <= 0 Then
            enemy3health = 10
            Death.Play()
            explosionX3 = enemy3.X
            explosionY3 = enemy3.Y
            enemy3.Animate = True
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + 1 * (multiplier * 0.1)
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = multiplier * 0.1 + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck3 = True
            enemy3.X = -25
            enemy3.Y = FlatRedBallServices.Random.Next(-7, 11)

        End If

        If enemy4health <= 0 Then
            enemy4health = 10
            Death.Play()
            explosionX4 = enemy4.X
            explosionY4 = enemy4.Y
            enemy4.Animate = True
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + 1 * (multiplier * 0.1)
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = multiplier * 0.1 + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck4 = True
            enemy4.X = -25
            enemy4.Y = FlatRedBallServices.Random.Next(-7, 11)

        End If

        If enemy5health <= 0 Then
            enemy5health = 10
            Death.Play()
            explosionX5 = enemy5.X
            explosionY5 = enemy5.Y
            enemy5.Animate = True
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + 1 * (multiplier * 0.1)
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = multiplier * 0.1 + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck5 = True
            enemy5.X = -25
            enemy5.Y = FlatRedBallServices.Random.Next(-7, 11)

        End If

        ' player lazers cancelling enemy lazers


        If bullet1.CollideAgainst(bullet7) = True Then
            ' A player laser that touches an enemy shot parks only the enemy shot, at X 50, which
            ' is above 20, so that enemy can fire again. The player laser keeps flying.
            bullet7.X = 50
            bullet7.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet8) = True Then
            bullet8.X = 50
            bullet8.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet9) = True Then
            bullet9.X = 50
            bullet9.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet10) = True Then
            bullet10.X = 50
            bullet10.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet11) = True Then
            bullet11.X = 50
            bullet11.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet7) = True Then
            bullet7.X = 50
            bullet7.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet8) = True Then
            bullet8.X = 50
            bullet8.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet9) = True Then
            bullet9.X = 50
            bullet9.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet10) = True Then
            bullet10.X = 50
            bullet10.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet11) = True Then
            bullet11.X = 50
            bullet11.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet7) = True Then
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If

        If bullet3.CollideAgainst(bullet8) = True Then
            bullet8.X = 50
            bullet8.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet9) = True Then
            bullet9.X = 50
            bullet9.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet10) = True Then
            bullet10.X = 50
            bullet10.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet11) = True Then
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If

        ' bullet4's tests come in a different order, which does not change the outcome, since each
        ' test moves only the enemy shot it names.
        If bullet4.CollideAgainst(bullet7) = True Then
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If

        If bullet4.CollideAgainst(bullet8) = True Then
            bullet8.X = 50
            bullet8.XVelocity = 0

        End If

        If bullet4.CollideAgainst(bullet10) = True Then
            bullet10.X = 50
            bullet10.XVelocity = 0

        End If

        If bullet4.CollideAgainst(bullet11) = True Then
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If

        If bullet4.CollideAgainst(bullet9) = True Then
            bullet9.X = 50
            bullet9.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet7) = True Then
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If

        If bullet5.CollideAgainst(bullet8) = True Then
            bullet8.X = 50
            bullet8.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet9) = True Then
            bullet9.X = 50
            bullet9.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet10) = True Then
            bullet10.X = 50
            bullet10.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet11) = True Then
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If

        'explosions

        'turning on and off

        If enemyexplosioncheck1 = True Then
            ' While the flag is set, the explosion sprite is placed again at the stored death
            ' position and kept animating on each call until the reset block below runs.
            enemyexplosion1.X = explosionX1
            enemyexplosion1.Y = explosionY1
            enemyexplosion1.Animate = True
        End If
        If enemyexplosioncheck2 = True Then
            enemyexplosion2.X = explosionX2
            enemyexplosion2.Y = explosionY2
            enemyexplosion2.Animate = True
        End If
        If enemyexplosioncheck3 = True Then
            enemyexplosion3.X = explosionX3
            enemyexplosion3.Y = explosionY3
            enemyexplosion3.Animate = True
        End If
        If enemyexplosioncheck4 = True Then
            enemyexplosion4.X = explosionX4
            enemyexplosion4.Y = explosionY4
            enemyexplosion4.Animate = True
        End If
        If enemyexplosioncheck5 = True Then
            enemyexplosion5.X = explosionX5
            enemyexplosion5.Y = explosionY5
            enemyexplosion5.Animate = True
        End If

        'animation timer for explosions

        If enemyexplosioncheck1 = True Then
            ' These counters only grow here and reset below; the reset itself depends on the
            ' animation frame, not on the counters.
            explosioncounter1 = explosioncounter1 + 0.1
        End If
        If enemyexplosioncheck2 = True Then
            explosioncounter2 = explosioncounter2 + 0.1
        End If
        If enemyexplosioncheck3 = True Then
            explosioncounter3 = explosioncounter3 + 0.1
        End If
        If enemyexplosioncheck4 = True Then
            explosioncounter4 = explosioncounter4 + 0.1
        End If
        If enemyexplosioncheck5 = True Then
            explosioncounter5 = explosioncounter5 + 0.1
        End If

        'reseting explosions

        If enemyexplosion1.CurrentFrameIndex >= 6 Then
            ' Reset at frame 6 or later: the flag clears, the animation rewinds to 0 and stops,
            ' and the sprite is parked at X 50.
            enemyexplosioncheck1 = False
            enemyexplosion1.CurrentFrameIndex = 0
            enemyexplosion1.X = 50

            explosioncounter1 = 0
            enemyexplosion1.Animate = False
        End If

        If enemyexplosion2.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck2 = False
            enemyexplosion2.CurrentFrameIndex = 0

            enemyexplosion2.X = 50

            explosioncounter2 = 0
            enemyexplosion2.Animate = False
        End If

        If enemyexplosion3.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck3 = False
            enemyexplosion3.CurrentFrameIndex = 0

            enemyexplosion3.X = 50
            explosioncounter3 = 0
            enemyexplosion3.Animate = False
        End If

        If enemyexplosion4.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck4 = False
            enemyexplosion4.CurrentFrameIndex = 0

            enemyexplosion4.X = 50
            explosioncounter4 = 0
            enemyexplosion4.Animate = False
        End If

        If enemyexplosion5.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck5 = False
            enemyexplosion5.CurrentFrameIndex = 0

            enemyexplosion5.X = 50
            explosioncounter5 = 0
            enemyexplosion5.Animate = False
        End If

        ' Cascade: later tests override earlier ones, so the lowest threshold that health still
        ' meets wins. Health 6.5 gives frame 7, 2.1 gives frame 3, and anything at or below 1,
        ' including negative values, gives frame 1.
        If health <= 10 Then
            healthbar.CurrentFrameIndex = 10
        End If

        If health <= 9 Then
            healthbar.CurrentFrameIndex = 9
        End If

        If health <= 8 Then
            healthbar.CurrentFrameIndex = 8
        End If

        If health <= 7 Then
            healthbar.CurrentFrameIndex = 7
        End If

        If health <= 6 Then
            healthbar.CurrentFrameIndex = 6
        End If

        If health <= 5 Then
            healthbar.CurrentFrameIndex = 5
        End If
        If health <= 4 Then
            healthbar.CurrentFrameIndex = 4
        End If
        If health <= 3 Then
            healthbar.CurrentFrameIndex = 3
        End If
        If health <= 2 Then
            healthbar.CurrentFrameIndex = 2
        End If
        If health <= 1 Then
            healthbar.CurrentFrameIndex = 1
        End If


        ' backgrounds

        If galaxy1.X > 22 Then
            ' Next(-35, -25) yields -35 to -26, so each background piece re-enters from a
            ' staggered starting X.
            galaxy1.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If galaxy2.X > 22 Then
            galaxy2.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star1.X > 22 Then
            star1.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star2.X > 22 Then
            star2.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star3.X > 22 Then
            star3.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star4.X > 22 Then
            star4.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star5.X > 22 Then
            star5.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star6.X > 22 Then
            star6.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star7.X > 22 Then
            star7.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star8.X > 22 Then
            star8.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star9.X > 22 Then
            star9.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star10.X > 22 Then
            star10.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star11.X > 22 Then
            star11.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star12.X > 22 Then
            star12.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star13.X > 22 Then
            star13.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star14.X > 22 Then
            star14.X = FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star15.X > 22 Then
            star15.X = FlatRedBallServices.Random.Next(-35, -25)
        End If

        'enemy shooting code  experiminting with frequency of bullets

        firethreshold1 = FlatRedBallServices.Random.Next(5, 10)
        ' Thresholds are re-rolled to 5 through 9 on each call, so the chance of firing grows with
        ' timer.X. At 7.3, rolls of 5, 6 or 7 pass, which is 3 chances in 5; above 9, every roll
        ' passes.
        firethreshold2 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold3 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold4 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold5 = FlatRedBallServices.Random.Next(5, 10)

        ' An enemy fires only while its shot slot is above X 20 and the enemy itself is between X
        ' -20 and 0. The shot starts 2 units right of the enemy and moves right at 20. A shot that
        ' passes X 20 without a hit can fire again from wherever it is, with no separate reset.
        If timer.X > firethreshold1 And bullet7.X > 20 And enemy1.X > -20 And enemy1.X < 0 Then
            enemylazer.Play()
            bullet7.X = enemy1.X + 2
            bullet7.Y = enemy1.Y
            bullet7.XVelocity = 20

        End If

        If timer.X > firethreshold2 And bullet8.X > 20 And enemy2.X > -20 And enemy2.X < 0 Then
            enemylazer.Play()
            bullet8.X = enemy2.X + 2
            bullet8.Y = enemy2.Y
            bullet8.XVelocity = 20


        End If

        If timer.X > firethreshold3 And bullet9.X > 20 And enemy3.X > -20 And enemy3.X < 0 Then
            enemylazer.Play()
            bullet9.X = enemy3.X + 2
            bullet9.Y = enemy3.Y
            bullet9.XVelocity = 20

        End If

        If timer.X > firethreshold4 And bullet10.X > 20 And enemy4.X > -20 And enemy4.X < 0 Then
            enemylazer.Play()
            bullet10.X = enemy4.X + 2
            bullet10.Y = enemy4.Y
            bullet10.XVelocity = 20


        End If

        If timer.X > firethreshold5 And bullet11.X > 20 And enemy5.X > -20 And enemy5.X < 0 Then
            enemylazer.Play()
            bullet11.X = enemy5.X + 2
            bullet11.Y = enemy5.Y
            bullet11.XVelocity = 20


        End If

        'enemy bullet reseting

        If bullet7.X < -30 Then
            ' Only shots moving left, as after a reflection, can go below X -30. They are parked
            ' at X 30, which is above 20, so they are ready to fire.
            bullet7.X = 30
            bullet7.XVelocity = 0
        End If
        If bullet8.X < -30 Then
            bullet8.X = 30
            bullet8.XVelocity = 0

        End If
        If bullet9.X < -30 Then
            bullet9.X = 30
            bullet9.XVelocity = 0

        End If
        If bullet10.X < -30 Then
            bullet10.X = 30
            bullet10.XVelocity = 0
        End If
        If bullet11.X < -30 Then
            bullet11.X = 30
            bullet11.XVelocity = 0


        End If
        ' Restarts the firing clock. At velocity 5, the sweep from 0 to past 10 takes about two
        ' seconds.
        If timer.X > 10 Then
            timer.X = 0
        End If


        'go to game results screen

        If globalVariables.score >= 900 Then
            ' Win at a score of 900 or more: half the score is added to cash, the shared level is
            ' raised to 9 only if it was 8 or lower, and the scene, texts and listed sprites are
            ' removed before moving to gameResults.
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)
            If globalVariables.level <= 8 Then
                globalVariables.level = 9
            End If
            SpriteManager.RemoveScene(levelScene, True)
            TextManager.RemoveText(scoretext)
            TextManager.RemoveText(scoretext1)
            TextManager.RemoveText(multiplierX)
            TextManager.RemoveText(multipliertext)
            TextManager.RemoveText(playingsong)
            TextManager.RemoveText(enemy1dmg)
            TextManager.RemoveText(enemy2dmg)
            TextManager.RemoveText(enemy3dmg)
            TextManager.RemoveText(enemy4dmg)
            TextManager.RemoveText(enemy5dmg)
            TextManager.RemoveText(speeddisplaytxt)
            TextManager.RemoveText(speedtxt)
            TextManager.RemoveText(playerdmgtxt)

            SpriteManager.RemoveSprite(Character)
            SpriteManager.RemoveSprite(extraship)
            SpriteManager.RemoveSprite(missleexplosion1)
            SpriteManager.RemoveSprite(missleexplosion2)
            SpriteManager.RemoveSprite(enemy1)
            SpriteManager.RemoveSprite(enemy2)
            SpriteManager.RemoveSprite(enemy3)
            SpriteManager.RemoveSprite(enemy4)
            SpriteManager.RemoveSprite(bullet1)
            SpriteManager.RemoveSprite(bullet2)
            SpriteManager.RemoveSprite(bullet3)
            SpriteManager.RemoveSprite(bullet4)
            SpriteManager.RemoveSprite(bullet5)
            SpriteManager.RemoveSprite(bullet7)
            SpriteManager.RemoveSprite(bullet8)
            SpriteManager.RemoveSprite(bullet9)
            SpriteManager.RemoveSprite(bullet10)
            SpriteManager.RemoveSprite(bullet11)
            SpriteManager.RemoveSprite(missle1)
            SpriteManager.RemoveSprite(missle2)
            SpriteManager.RemoveSprite(timer)
            SpriteManager.RemoveSprite(ammobar)
            SpriteManager.RemoveSprite(healthbar)
            SpriteManager.RemoveSprite(star1)
            SpriteManager.RemoveSprite(star2)
            SpriteManager.RemoveSprite(star3)
            SpriteManager.RemoveSprite(star4)
            SpriteManager.RemoveSprite(star5)
            SpriteManager.RemoveSprite(star6)
            SpriteManager.RemoveSprite(star7)
            SpriteManager.RemoveSprite(star8)
            SpriteManager.RemoveSprite(star9)
            SpriteManager.RemoveSprite(star10)
            SpriteManager.RemoveSprite(star11)
            SpriteManager.RemoveSprite(star12)
            SpriteManager.RemoveSprite(star13)
            SpriteManager.RemoveSprite(star14)
            SpriteManager.RemoveSprite(star15)
            SpriteManager.RemoveSprite(galaxy1)
            SpriteManager.RemoveSprite(galaxy2)


            SpriteManager.RemoveSprite(armor1)
            SpriteManager.RemoveSprite(armor2)
            SpriteManager.RemoveSprite(armor3)
            SpriteManager.RemoveSprite(armor4)
            SpriteManager.RemoveSprite(armor5)
            SpriteManager.RemoveSprite(damage1)
            SpriteManager.RemoveSprite(damage2)
            SpriteManager.RemoveSprite(damage3)
            SpriteManager.RemoveSprite(damage4)
            SpriteManager.RemoveSprite(damage5)
            SpriteManager.RemoveSprite(speed1)
            SpriteManager.RemoveSprite(speed2)
            SpriteManager.RemoveSprite(speed3)
            SpriteManager.RemoveSprite(speed4)
            SpriteManager.RemoveSprite(speed5)

            ' MoveToScreen marks this screen's activity as finished; the loss check below and
            ' Activity both test that state.
            MoveToScreen(GetType(gameResults).FullName)
        End If
        ' Loss at health 0 or below: the fail sound plays, and the cash award and cleanup match
        ' the win path. The IsActivityFinished test skips this branch when the win branch already
        ' ran in the same call, so the cash award and the removals are not applied twice.
        If health <= 0 And Not IsActivityFinished Then
            levelfail.Play()
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)
            SpriteManager.RemoveScene(levelScene, True)
            TextManager.RemoveText(scoretext)
            TextManager.RemoveText(scoretext1)
            TextManager.RemoveText(multiplierX)
            TextManager.RemoveText(multipliertext)
            TextManager.RemoveText(playingsong)
            TextManager.RemoveText(enemy1dmg)
            TextManager.RemoveText(enemy2dmg)
            TextManager.RemoveText(enemy3dmg)
            TextManager.RemoveText(enemy4dmg)
            TextManager.RemoveText(enemy5dmg)
            TextManager.RemoveText(speeddisplaytxt)
            TextManager.RemoveText(speedtxt)
            TextManager.RemoveText(playerdmgtxt)

            SpriteManager.RemoveSprite(Character)
            SpriteManager.RemoveSprite(extraship)
            SpriteManager.RemoveSprite(missleexplosion1)
            SpriteManager.RemoveSprite(missleexplosion2)
            SpriteManager.RemoveSprite(enemy1)
            SpriteManager.RemoveSprite(enemy2)
            SpriteManager.RemoveSprite(enemy3)
            SpriteManager.RemoveSprite(enemy4)
            SpriteManager.RemoveSprite(bullet1)
            SpriteManager.RemoveSprite(bullet2)
            SpriteManager.RemoveSprite(bullet3)
            SpriteManager.RemoveSprite(bullet4)
            SpriteManager.RemoveSprite(bullet5)
            SpriteManager.RemoveSprite(bullet7)
            SpriteManager.RemoveSprite(bullet8)
            SpriteManager.RemoveSprite(bullet9)
            SpriteManager.RemoveSprite(bullet10)
            SpriteManager.RemoveSprite(bullet11)
            SpriteManager.RemoveSprite(missle1)
            SpriteManager.RemoveSprite(missle2)
            SpriteManager.RemoveSprite(timer)
            SpriteManager.RemoveSprite(ammobar)
            SpriteManager.RemoveSprite(healthbar)
            SpriteManager.RemoveSprite(star1)
            SpriteManager.RemoveSprite(star2)
            SpriteManager.RemoveSprite(star3)
            SpriteManager.RemoveSprite(star4)
            SpriteManager.RemoveSprite(star5)
            SpriteManager.RemoveSprite(star6)
            SpriteManager.RemoveSprite(star7)
            SpriteManager.RemoveSprite(star8)
            SpriteManager.RemoveSprite(star9)
            SpriteManager.RemoveSprite(star10)
            SpriteManager.RemoveSprite(star11)
            SpriteManager.RemoveSprite(star12)
            SpriteManager.RemoveSprite(star13)
            SpriteManager.RemoveSprite(star14)
            SpriteManager.RemoveSprite(star15)
            SpriteManager.RemoveSprite(galaxy1)
            SpriteManager.RemoveSprite(galaxy2)


            SpriteManager.RemoveSprite(armor1)
            SpriteManager.RemoveSprite(armor2)
            SpriteManager.RemoveSprite(armor3)
            SpriteManager.RemoveSprite(armor4)
            SpriteManager.RemoveSprite(armor5)
            SpriteManager.RemoveSprite(damage1)
            SpriteManager.RemoveSprite(damage2)
            SpriteManager.RemoveSprite(damage3)
            SpriteManager.RemoveSprite(damage4)
            SpriteManager.RemoveSprite(damage5)
            SpriteManager.RemoveSprite(speed1)
            SpriteManager.RemoveSprite(speed2)
            SpriteManager.RemoveSprite(speed3)
            SpriteManager.RemoveSprite(speed4)
            SpriteManager.RemoveSprite(speed5)

            MoveToScreen(GetType(gameResults).FullName)
        End If

    End Sub

    Private Sub CustomDestroy()


    End Sub

    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

End Class
