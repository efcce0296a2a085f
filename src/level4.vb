' Runs one level of a side-scrolling shooter as a FlatRedBall screen. Enemies drift rightward
' toward the player's ship, which moves only up and down, fires shots, missiles and a timed
' reflector, and loses health to enemy fire. Initialize checks and loads static content, then
' AddToManagers calls CustomInitialize, which loads the scene, sprites, sounds, songs and texts
' and sets starting values. Each frame, Activity calls CustomActivity, which reads keys, advances
' frame-counted timers by 0.1, tests collisions pair by pair and updates the HUD, with all state
' shared through instance fields. The level ends when the score reaches 500 or health falls to 0;
' both paths remove the level's sprites and texts and move to the results screen.
Imports FlatRedBall
Imports FlatRedBall.Input
Imports FlatRedBall.Instructions
Imports FlatRedBall.Audio
Imports FlatRedBall.Graphics.Particle
Imports FlatRedBall.Graphics.Animation
Imports FlatRedBall.Collision
Imports FlatRedBall.Graphics
Imports FlatRedBall.Utilities
Imports FlatRedBall.AI.Pathfinding
Imports FlatRedBall.Math
Imports FlatRedBall.Localization
Imports FlatRedBall.Graphics.Model
Imports FlatRedBall.Gui
Imports FlatRedBall.Screens
Imports Microsoft.Xna.Framework.Input
Imports System
''' <summary>
''' Keeps all level state in separate instance fields rather than in objects. Parking a sprite means
''' moving it to a far X such as 50, 58, 60 or 30, outside the ranges the per-frame checks look at,
''' so it counts as idle and free for reuse.
''' </summary>
Public Class level4
    Inherits Screen

#Region "Fields"

    ''' <summary>
    ''' The player's ship; its X stays at 8 from CustomInitialize, and only Y changes, through
    ''' acceleration, clamping and wrapping in CustomActivity.
    ''' </summary>
    Private Character As FlatRedBall.Sprite

    ''' <summary>
    ''' Holds the ship sprite that was not chosen for Character; the code here only loads it and
    ''' removes it.
    ''' </summary>
    Private extraship As FlatRedBall.Sprite

    ''' <summary>
    ''' Shield sprite placed 2 units left of the ship while active and parked at (50, 60) otherwise;
    ''' enemy shots touching it reverse direction.
    ''' </summary>
    Private reflector As FlatRedBall.Sprite

    ''' <summary>
    ''' bullet1 to bullet5 are the player's five shot slots; a slot is free while its X is above 8,
    ''' and a spent shot is parked at 58.
    ''' </summary>
    Private bullet1 As FlatRedBall.Sprite

    Private bullet2 As FlatRedBall.Sprite

    Private bullet3 As FlatRedBall.Sprite

    Private bullet4 As FlatRedBall.Sprite

    Private bullet5 As FlatRedBall.Sprite

    ''' <summary>
    ''' bullet7 to bullet10 are enemy shots, one each for enemy1 to enemy4; a slot can fire again
    ''' only once its X is above 20.
    ''' </summary>
    Private bullet7 As FlatRedBall.Sprite

    Private bullet8 As FlatRedBall.Sprite

    Private bullet9 As FlatRedBall.Sprite

    Private bullet10 As FlatRedBall.Sprite

    ''' <summary>
    ''' missle1 and missle2 are fired as a pair and are ready only while both sit beyond X 11; a
    ''' spent missile is parked at X 60 with all motion cleared.
    ''' </summary>
    Private missle1 As FlatRedBall.Sprite

    Private missle2 As FlatRedBall.Sprite

    ''' <summary>
    ''' The four enemies move right and wrap from X 22 back to -25; each has its own health,
    ''' knock-back flag, damage popup and shot slot.
    ''' </summary>
    Private enemy1 As FlatRedBall.Sprite

    Private enemy2 As FlatRedBall.Sprite

    Private enemy3 As FlatRedBall.Sprite

    Private enemy4 As FlatRedBall.Sprite

    ''' <summary>
    ''' Death explosions, one per enemy; each plays at the spot recorded when its enemy died and is
    ''' hidden again once it reaches frame 6.
    ''' </summary>
    Private enemyexplosion1 As FlatRedBall.Sprite

    Private enemyexplosion2 As FlatRedBall.Sprite

    Private enemyexplosion3 As FlatRedBall.Sprite

    Private enemyexplosion4 As FlatRedBall.Sprite

    ''' <summary>
    ''' Missile blasts; unlike the enemy explosions they take part in collisions, because an enemy
    ''' overlapping a blast takes damage each frame.
    ''' </summary>
    Private missleexplosion1 As FlatRedBall.Sprite

    Private missleexplosion2 As FlatRedBall.Sprite

    ''' <summary>
    ''' Background sprites that scroll right and are sent back to a random X between -35 and -26
    ''' after passing 22.
    ''' </summary>
    Private galaxy1 As FlatRedBall.Sprite

    Private galaxy2 As FlatRedBall.Sprite

    Private star1 As FlatRedBall.Sprite

    Private star2 As FlatRedBall.Sprite

    Private star3 As FlatRedBall.Sprite

    Private star4 As FlatRedBall.Sprite

    Private star5 As FlatRedBall.Sprite

    Private star6 As FlatRedBall.Sprite

    Private star7 As FlatRedBall.Sprite

    Private star8 As FlatRedBall.Sprite

    Private star9 As FlatRedBall.Sprite

    Private star10 As FlatRedBall.Sprite

    Private star11 As FlatRedBall.Sprite

    Private star12 As FlatRedBall.Sprite

    Private star13 As FlatRedBall.Sprite

    Private star14 As FlatRedBall.Sprite

    Private star15 As FlatRedBall.Sprite

    ''' <summary>
    ''' A sprite used as a clock: it moves right at 5 units per second, wraps to 0 past X 10, and
    ''' enemy fire waits until its X passes a random threshold.
    ''' </summary>
    Private timer As FlatRedBall.Sprite

    Private healthbar As FlatRedBall.Sprite

    ''' <summary>
    ''' armor1 to armor5, damage1 to damage5 and speed1 to speed5 are upgrade overlays; at most one
    ''' per group follows the ship, picked by the armor, damage or speed level, and the rest are
    ''' parked at X 50.
    ''' </summary>
    Private armor1 As FlatRedBall.Sprite

    Private armor2 As FlatRedBall.Sprite

    Private armor3 As FlatRedBall.Sprite

    Private armor4 As FlatRedBall.Sprite

    Private armor5 As FlatRedBall.Sprite

    Private damage1 As FlatRedBall.Sprite

    Private damage2 As FlatRedBall.Sprite

    Private damage3 As FlatRedBall.Sprite

    Private damage4 As FlatRedBall.Sprite

    Private damage5 As FlatRedBall.Sprite

    Private speed1 As FlatRedBall.Sprite

    Private speed2 As FlatRedBall.Sprite

    Private speed3 As FlatRedBall.Sprite

    Private speed4 As FlatRedBall.Sprite

    Private speed5 As FlatRedBall.Sprite

    ''' <summary>
    ''' Frame 20 means ready or just switched on, frames count down to 1 while the shield is up, and
    ''' frame 0 shows the cooldown.
    ''' </summary>
    Private reflectorbar As FlatRedBall.Sprite

    ''' <summary>
    ''' Its frame index equals the number of shots left in the clip, 0 to 5.
    ''' </summary>
    Private ammobar As FlatRedBall.Sprite

    Private uibg As FlatRedBall.Sprite

    Private rocketlauncher As FlatRedBall.Sprite

    ''' <summary>
    ''' Re-rolled every frame to a value from 5 to 9; enemy N may fire once the timer sprite's X
    ''' passes firethresholdN.
    ''' </summary>
    Dim firethreshold1 As Integer

    Dim firethreshold2 As Integer

    Dim firethreshold3 As Integer

    Dim firethreshold4 As Integer

    ''' <summary>
    ''' An Integer, so each kill's 1 + multiplier * 0.1 is rounded when stored; see the kill
    ''' handling below.
    ''' </summary>
    Dim addedscore As Integer

    ''' <summary>
    ''' 0, 1 or 2 from Random.Next(0, 3); only 1 and 2 start a song.
    ''' </summary>
    Dim songchoice As Integer

    ''' <summary>
    ''' Index from 1 to 4 of the enemy missle1 steers toward, or 0 for none; target2 works the same
    ''' way for missle2.
    ''' </summary>
    Dim target1 As Integer

    Dim target2 As Integer

    ''' <summary>
    ''' Set to 5 at start and again on each death; each hit subtracts playerdmg, and zero or less
    ''' counts as a kill.
    ''' </summary>
    Dim enemy1health As Integer

    Dim enemy2health As Integer

    Dim enemy3health As Integer

    Dim enemy4health As Integer

    ''' <summary>
    ''' damage + 1, refreshed at the top of every frame; with damage 0 an enemy takes five hits, and
    ''' with damage 4 it takes one.
    ''' </summary>
    Dim playerdmg As Integer

    ''' <summary>
    ''' Raised on each player shot and lowered when a shot misses or hits.
    ''' </summary>
    Dim bulletcount As Integer

    ''' <summary>
    ''' Integer copy of the ship's vertical velocity, shown on the speed readout.
    ''' </summary>
    Dim characterspeed As Integer

    ''' <summary>
    ''' Shots left, from 0 to 5; reaching 0 starts a reload.
    ''' </summary>
    Dim clip As Integer

    ''' <summary>
    ''' True while enemy1's explosion is showing; it is set on death, on leaving the Y band or on
    ''' crashing into another enemy, and cleared at frame 6.
    ''' </summary>
    Dim enemyexplosioncheck1 As Boolean

    Dim enemyexplosioncheck2 As Boolean

    Dim enemyexplosioncheck3 As Boolean

    Dim enemyexplosioncheck4 As Boolean

    ''' <summary>
    ''' Set for one frame when a song is chosen, so the song label starts sliding down.
    ''' </summary>
    Dim songstart As Boolean

    ''' <summary>
    ''' True while the shield is up.
    ''' </summary>
    Dim reflectorpower As Boolean

    ''' <summary>
    ''' True when the shield is ready; it is cleared when a use ends and restored after the
    ''' cooldown.
    ''' </summary>
    Dim reflectortrue As Boolean

    ''' <summary>
    ''' True while enemy1 is knocked away by the ship; while set, enemy1 drifts and spins instead of
    ''' being reset to its normal path each frame.
    ''' </summary>
    Dim Collisionenemy1 As Boolean

    Dim Collisionenemy2 As Boolean

    Dim Collisionenemy3 As Boolean

    Dim collisionenemy4 As Boolean

    ''' <summary>
    ''' Allows target locking; it is set at launch and cleared when either missile hits or misses.
    ''' </summary>
    Dim misslecheck As Boolean

    ''' <summary>
    ''' True from launch until missle1 locks a target.
    ''' </summary>
    Dim seekingtarget1 As Boolean

    Dim seekingtarget2 As Boolean

    Dim misslecountcheck1 As Boolean

    Dim misslecountcheck2 As Boolean

    ''' <summary>
    ''' One-frame flag that shows enemy1's damage popup; it is cleared once the popup is placed.
    ''' </summary>
    Dim enemyhit1 As Boolean

    Dim enemyhit2 As Boolean

    Dim enemyhit3 As Boolean

    Dim enemyhit4 As Boolean

    ''' <summary>
    ''' Keeps enemy1's popup timer counting until it passes 2.
    ''' </summary>
    Dim enemy1counterstr As Boolean

    Dim enemy2counterstr As Boolean

    Dim enemy3counterstr As Boolean

    Dim enemy4counterstr As Boolean

    ''' <summary>
    ''' The same for the player's damage popup, which stays until its counter passes 5.
    ''' </summary>
    Dim playerhitcheck As Boolean

    ''' <summary>
    ''' False during a reload; firing needs it True.
    ''' </summary>
    Dim cliploaded As Boolean

    ''' <summary>
    ''' A Double starting at 10; enemy shots take fractional amounts, and the bar shows the value
    ''' rounded up.
    ''' </summary>
    Dim health As Double

    Dim explosioncounter1 As Double

    Dim explosioncounter2 As Double

    Dim explosioncounter3 As Double

    Dim explosioncounter4 As Double

    ''' <summary>
    ''' Position where enemy1 last died, used to place its explosion.
    ''' </summary>
    Dim explosionX1 As Double

    Dim explosionX2 As Double

    Dim explosionX3 As Double

    Dim explosionX4 As Double

    Dim explosionY1 As Double

    Dim explosionY2 As Double

    Dim explosionY3 As Double

    Dim explosionY4 As Double

    ''' <summary>
    ''' The ship's vertical velocity right after bouncing off enemy1, reused to push enemy1 the
    ''' other way.
    ''' </summary>
    Dim collisionvelocity1 As Double

    Dim collisionvelocity2 As Double

    Dim collisionvelocity3 As Double

    Dim collisionvelocity4 As Double

    ''' <summary>
    ''' Hold count for the song label; it rises by 0.1 per frame while the label sits below Y 15,
    ''' and past 5 the label heads back up.
    ''' </summary>
    Dim songlabledowntime As Double

    ''' <summary>
    ''' Frame-based counters in this class grow by 0.1 per Activity call, so their limits count
    ''' calls, not seconds: 2.1 here is about 22 frames.
    ''' </summary>
    Dim reflectortime As Double

    ''' <summary>
    ''' Passes 8.1 after about 82 frames, when the shield becomes ready again.
    ''' </summary>
    Dim reflectorcooldown As Double

    ''' <summary>
    ''' Kill streak: each kill adds 1, and any missed shot or missile resets it to 0. It is shown as
    ''' 1 + multiplier * 0.1, so 3 kills show 1.3.
    ''' </summary>
    Dim multiplier As Double

    ''' <summary>
    ''' distanceMN is the straight-line distance from missile M to enemy N, recomputed each frame
    ''' and only compared with the others when picking targets.
    ''' </summary>
    Dim distance11 As Double

    Dim distance12 As Double

    Dim distance13 As Double

    Dim distance14 As Double

    Dim distance21 As Double

    Dim distance22 As Double

    Dim distance23 As Double

    Dim distance24 As Double

    Dim missleexplosioncount1 As Double

    Dim missleexplosioncount2 As Double

    ''' <summary>
    ''' Vertical acceleration from the speed level: 125 + 25 * speed, so level 2 gives 175.
    ''' </summary>
    Dim shipspeed As Double

    ''' <summary>
    ''' Velocity cap: 20 + 1.5 * speed, so level 2 gives 23.
    ''' </summary>
    Dim shipmaxspeed As Double

    Dim enemy1hitcounter As Double

    Dim enemy2hitcounter As Double

    Dim enemy3hitcounter As Double

    Dim enemy4hitcounter As Double

    ''' <summary>
    ''' Damage per enemy shot after armor; see its formula below.
    ''' </summary>
    Dim enemydmg As Double

    Dim playerhitcounter As Double

    ''' <summary>
    ''' Counts up by 0.1 per frame during a reload; at 5, about 50 frames, the clip refills.
    ''' </summary>
    Dim reloadcounter As Double

    ''' <summary>
    ''' The scene loaded in CustomInitialize; it is removed as a whole when the level ends.
    ''' </summary>
    Dim levelScene As FlatRedBall.Scene
    ''' <summary>
    ''' Helper used for the sprite, text and scene lookups, collision-rectangle mapping and key
    ''' queries in this class.
    ''' </summary>
    Dim tool As New tools

    ''' <summary>
    ''' Live score display; scoretext1 and multiplierX are only loaded and, at the end, removed.
    ''' </summary>
    Dim scoretext As FlatRedBall.Graphics.Text

    Dim scoretext1 As FlatRedBall.Graphics.Text

    Dim multipliertext As FlatRedBall.Graphics.Text

    Dim multiplierX As FlatRedBall.Graphics.Text

    Dim playingsong As FlatRedBall.Graphics.Text

    Dim addedscoretext As FlatRedBall.Graphics.Text

    ''' <summary>
    ''' Damage popup over enemy1; it shows playerdmg and floats up at 3 units per second until
    ''' parked.
    ''' </summary>
    Dim enemy1dmg As FlatRedBall.Graphics.Text

    Dim enemy2dmg As FlatRedBall.Graphics.Text

    Dim enemy3dmg As FlatRedBall.Graphics.Text

    Dim enemy4dmg As FlatRedBall.Graphics.Text

    ''' <summary>
    ''' Popup over the ship showing the rounded damage of the last enemy hit.
    ''' </summary>
    Dim playerdmgtxt As FlatRedBall.Graphics.Text

    Dim speeddisplaytxt As FlatRedBall.Graphics.Text

    Dim speedtxt As FlatRedBall.Graphics.Text


    Dim lazer As Microsoft.Xna.Framework.Audio.SoundEffect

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

    Dim misslefired As Microsoft.Xna.Framework.Audio.SoundEffect

    Dim clipemty As Microsoft.Xna.Framework.Audio.SoundEffect

    Dim reload As Microsoft.Xna.Framework.Audio.SoundEffect

    Dim choir As Microsoft.Xna.Framework.Media.Song

    Dim ofstarsandmadness As Microsoft.Xna.Framework.Media.Song

    ''' <summary>
    ''' Sized for indexes 0 to 60; the loops fill and wrap only 1 to 60, loading sprites smallstar1
    ''' to smallstar60.
    ''' </summary>
    Dim stars(60) As FlatRedBall.Sprite

    Dim s As Integer

    Dim ssSpeed As Integer = 2

    ''' <summary>
    ''' Shared across all level4 instances; once set, loading with any other content manager throws.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#End Region

#Region "Initialize"

    ''' <summary>
    ''' Passes the name level4 to the base Screen constructor.
    ''' </summary>
    Public Sub New()

        MyBase.New("level4")

    End Sub

    ''' <summary>
    ''' Order matters: static content is checked and loaded first, then PostInitialize and the base
    ''' setup run. Only when addToManagers is True does AddToManagers run, and that is where
    ''' CustomInitialize loads the level; with False, CustomInitialize is not called here.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal addToManagers As Boolean)

        LoadStaticContent(ContentManagerName)


        PostInitialize()
        MyBase.Initialize(addToManagers)

        If (addToManagers) Then

            Me.AddToManagers()

        End If

    End Sub

    ''' <summary>
    ''' Base registration runs first, then AddToManagersBottomUp, which is empty, and finally
    ''' CustomInitialize, so the level's loads follow the base setup.
    ''' </summary>
    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()

        AddToManagersBottomUp()
        CustomInitialize()

    End Sub

    ''' <summary>
    ''' The base Activity runs first, and CustomActivity runs only while IsActivityFinished is
    ''' False, so once a frame calls MoveToScreen the level logic stops on later frames.
    ''' </summary>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)


        If (Not Me.IsPaused) Then


        Else


        End If

        MyBase.Activity(firstTimeCalled)

        If (Not Me.IsActivityFinished) Then

            CustomActivity(firstTimeCalled)

        End If


    End Sub

    ''' <summary>
    ''' Base cleanup runs first, then CustomDestroy, which is empty; the level's own sprites and
    ''' texts are removed in CustomActivity before the screen change.
    ''' </summary>
    Public Overrides Sub Destroy()

        MyBase.Destroy()

        CustomDestroy()

    End Sub

    ''' <summary>
    ''' Saves the shape manager's SuppressAddingOnVisibilityTrue flag, sets it, and puts the old
    ''' value back; nothing runs in between, so the flag ends as it started.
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
    ''' Guards against mixing content managers: the global name sets the shared flag, and any other
    ''' name after that throws. For example, a load with the global manager followed by a load with
    ''' a screen manager raises the exception, while two non-global loads in a row do not.
    ''' CustomLoadStaticContent runs only if the check passes.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)

        If contentManagerName = FlatRedBallServices.GlobalContentManager Then

            HasBeenLoadedWithGlobalContentManager = True

        ElseIf HasBeenLoadedWithGlobalContentManager Then

            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")

        End If

        CustomLoadStaticContent(contentManagerName)

    End Sub
    ''' <summary>
    ''' Returns Nothing for any name, as do GetFile and GetMember below.
    ''' </summary>
    <Obsolete("Use GetFile instead")>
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
    ''' Loads the level's sprites, sounds, songs and texts and sets starting values; CustomActivity
    ''' reads these fields from its first call, so any new field used there must be set here.
    ''' </summary>
    Private Sub CustomInitialize()

        ' The scene is loaded with this screen's content manager, the same one later passed for
        ' the songs.
        levelScene = tool.loadScene("Content\\levels\\levelfour.scnx", ContentManagerName)

        ' Only ship ids 1 and 11 are handled: the chosen ship becomes Character at X 8 with a
        ' collision rectangle, and the other becomes extraship. Any other id leaves both fields
        ' unset.
        If globalVariables.currentship = 1 Then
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

        ' The shield needs a collision rectangle so enemy shots can bounce off it.
        reflector = tool.loadSprite("sheild1")
        tool.mapCollisionRectangle(reflector)

        ' Each shot, missile and enemy gets a collision rectangle because CustomActivity tests
        ' them with CollideAgainst.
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

        ' The enemy explosions get no collision rectangle; no collision check in this class uses
        ' them.
        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01")

        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")

        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")

        enemyexplosion4 = tool.loadSprite("enemyshipexplosion4")

        ' Missile blasts need a rectangle because an enemy overlapping one takes damage.
        missleexplosion1 = tool.loadSprite("Missleexplosion1")
        tool.mapCollisionRectangle(missleexplosion1)

        missleexplosion2 = tool.loadSprite("Missleexplosion2")
        tool.mapCollisionRectangle(missleexplosion2)

        ' The three HUD bars are frame-indexed gauges; their Animate is turned off below so the
        ' frame index stays where the code puts it.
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

        ' The clock sprite is the one named bullet6.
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

        ' Fills stars(1) to stars(60) from smallstar1 to smallstar60, all moving right at 5; index
        ' 0 stays empty.
        For s As Integer = 1 To 60

            stars(s) = tool.loadSprite("smallstar" & s)

            stars(s).XVelocity = 5

        Next


        ' Sound effects load through FlatRedBallServices without a content manager name, while the
        ' two songs below pass ContentManagerName.
        lazer = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//lazer")

        enemylazer = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//enemylazer")

        Death = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//death")

        Death2 = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//death2")

        Death3 = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//death3")

        playerhit = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//playerhit")

        levelfail = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//levelfail")

        turnon = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//turnon")

        turnoff = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//turnoff")

        poweron = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//poweron")

        reflect = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//reflect")

        clipemty = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//clipemty")

        reload = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//reload")

        misslefired = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//misslefired")

        ' Songs are loaded here but started from CustomActivity, which picks one at random.
        choir = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//choir", ContentManagerName)

        ofstarsandmadness = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//OfStarsAndMadness", ContentManagerName)

        scoretext = tool.loadText("score")

        scoretext1 = tool.loadText("Scoretext")

        multipliertext = tool.loadText("multiplier")

        multiplierX = tool.loadText("x")

        playingsong = tool.loadText("songplaying")

        enemy1dmg = tool.loadText("enemy1dmg")

        enemy2dmg = tool.loadText("enemy2dmg")

        enemy3dmg = tool.loadText("enemy3dmg")

        enemy4dmg = tool.loadText("enemy4dmg")

        playerdmgtxt = tool.loadText("playerdmg")

        speeddisplaytxt = tool.loadText("speeddisplaytxt")

        speedtxt = tool.loadText("speedtxt")

        ' Explosions and gauges start frozen: explosions are switched on only when they fire, and
        ' gauges are driven through CurrentFrameIndex.
        enemyexplosion1.Animate = False

        enemyexplosion2.Animate = False

        enemyexplosion3.Animate = False

        enemyexplosion4.Animate = False

        missleexplosion1.Animate = False

        missleexplosion2.Animate = False

        reflectorbar.Animate = False

        ammobar.Animate = False

        healthbar.Animate = False

        ' Random.Next(5, 11) yields 5 to 10, as the upper bound is exclusive, so each enemy and
        ' background sprite starts at its own rightward speed.
        enemy1.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        enemy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        enemy3.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        enemy4.XVelocity = FlatRedBallServices.Random.Next(5, 11)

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

        ' At a fixed 5 units per second the timer crosses the 0-to-10 range in two seconds, which
        ' sets the pace of enemy fire.
        timer.XVelocity = 5

        ' Health 10 matches the full frame of the health bar.
        health = 10

        ' score, songcount and killcount are reset here each time the level starts; the clip
        ' starts full at 5 and the shield ready.
        score = 0

        multiplier = 0

        reflectortrue = True

        cliploaded = True

        clip = 5

        songcount = 1

        killcount = 0

        ' With 5 health, an enemy dies on the hit that brings total damage to 5; at playerdmg 2
        ' that is the third hit, since 2 + 2 + 2 = 6.
        enemy1health = 5

        enemy2health = 5

        enemy3health = 5

        enemy4health = 5

    End Sub

    ''' <summary>
    ''' Runs once per frame in a fixed order: background, HUD overlays, music, ship movement,
    ''' shield, firing and reload, missiles, shot and body collisions, kills, explosions, enemy
    ''' fire, then the win and loss checks. Later steps read flags set by earlier ones in the same
    ''' frame, so reordering blocks changes which frame a hit or reset takes effect.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)
        ' Stars move right at 5 and wrap from past X 23 to -23.
        For s As Integer = 1 To 60

            If stars(s).X > 23 Then
                stars(s).X = -23
            End If
        Next s

        ' Recomputed every frame, so a change to damage takes effect at once.
        playerdmg = damage + 1

        ' Armor tiers are 1-2, 3-5, 6-8, 9-11 and 12-16; the matching overlay follows the ship,
        ' and the others are parked at X 50. With armor 7 only armor3 shows; with 0, or with 17
        ' and up, none does.
        If armor >= 1 And armor < 3 Then
            armor1.X = Character.X
            armor1.Y = Character.Y
        Else
            armor1.X = 50
        End If

        If armor >= 3 And armor < 6 Then
            armor2.X = Character.X
            armor2.Y = Character.Y
        Else
            armor2.X = 50
        End If

        If armor >= 6 And armor < 9 Then
            armor3.X = Character.X
            armor3.Y = Character.Y
        Else
            armor3.X = 50
        End If

        If armor >= 9 And armor < 12 Then
            armor4.X = Character.X
            armor4.Y = Character.Y
        Else
            armor4.X = 50
        End If

        If armor >= 12 And armor < 17 Then
            armor5.X = Character.X
            armor5.Y = Character.Y
        Else
            armor5.X = 50
        End If

        ' Damage overlays use the same tiers as armor.
        If damage >= 1 And damage < 3 Then
            damage1.X = Character.X
            damage1.Y = Character.Y
        Else
            damage1.X = 50
        End If

        If damage >= 3 And damage < 6 Then
            damage2.X = Character.X
            damage2.Y = Character.Y
        Else
            damage2.X = 50
        End If

        If damage >= 6 And damage < 9 Then
            damage3.X = Character.X
            damage3.Y = Character.Y
        Else
            damage3.X = 50
        End If

        If damage >= 9 And damage < 12 Then
            damage4.X = Character.X
            damage4.Y = Character.Y
        Else
            damage4.X = 50
        End If

        If damage >= 12 And damage < 17 Then
            damage5.X = Character.X
            damage5.Y = Character.Y
        Else
            damage5.X = 50
        End If

        ' Speed overlays use the same tiers again.
        If speed >= 1 And speed < 3 Then
            speed1.X = Character.X
            speed1.Y = Character.Y
        Else
            speed1.X = 50
        End If

        If speed >= 3 And speed < 6 Then
            speed2.X = Character.X
            speed2.Y = Character.Y
        Else
            speed2.X = 50
        End If

        If speed >= 6 And speed < 9 Then
            speed3.X = Character.X
            speed3.Y = Character.Y
        Else
            speed3.X = 50
        End If

        If speed >= 9 And speed < 12 Then
            speed4.X = Character.X
            speed4.Y = Character.Y
        Else
            speed4.X = 50
        End If

        If speed >= 12 And speed < 17 Then
            speed5.X = Character.X
            speed5.Y = Character.Y
        Else
            speed5.X = 50
        End If

        ' The launcher follows the ship only while rockets is True; otherwise it stays where it
        ' was last put.
        If rockets = True Then

            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y

        End If

        ' Assigning the Double velocity to an Integer rounds it, with ties going to the even
        ' number: 7.6 shows 8, and 2.5 would show 2.
        characterspeed = Character.YVelocity

        speeddisplaytxt.DisplayText = characterspeed

        ' Small drifts inside -3 to 3 read as 0 on the display.
        If Character.YVelocity < 3 And Character.YVelocity > -3 Then

            speeddisplaytxt.DisplayText = 0

        End If

        ' When no song is playing, a new choice is rolled and TimeManager.CurrentTime is reset to
        ' 0, so songlength is measured from here. CurrentTime is the engine-wide clock, so
        ' anything else reading it also sees the reset. A roll of 0 starts nothing, so songplaying
        ' stays False and the roll, with its clock reset, repeats next frame.
        If songplaying = False Then

            songchoice = FlatRedBallServices.Random.Next(0, 3)

            TimeManager.CurrentTime = 0

            songstart = True

        End If

        ' Choice 1 plays its song on repeat, shows its title and sets songlength to 190.
        If songchoice = 1 And songplaying = False Then
            songplaying = True

            Microsoft.Xna.Framework.Media.MediaPlayer.Play(ofstarsandmadness)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - privevio - Simple"

            songlength = 190

        End If

        ' Choice 2 does the same with songlength 270.
        If songchoice = 2 And songplaying = False Then

            songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(choir)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - privevio - Simple"

            songlength = 270

        End If

        ' Starts the song label sliding down at 2 units per second; songstart is cleared so this
        ' happens once per choice.
        If songstart = True Then

            playingsong.YVelocity = -2

            songstart = False

        End If

        ' Below Y 15 the label is held still, and its hold count rises by 0.1 a frame.
        If playingsong.Y < 15 Then

            songlabledowntime = songlabledowntime + 0.1
            playingsong.YVelocity = 0

        End If

        ' After about 51 held frames the count passes 5, and the label is sent up at 2 units per
        ' second.
        If songlabledowntime > 5 Then

            playingsong.YVelocity = 2
            songlabledowntime = 0

        End If

        ' Above Y 24 the label stops at the top until the next song starts it down again.
        If playingsong.Y > 24 Then

            playingsong.YVelocity = 0

        End If

        ' A song counts as finished when the time since the reset passes songlength, so the
        ' 190-second song is replaced after 190 seconds.
        If TimeManager.CurrentTime > songlength Then

            songplaying = False

            songcount = songcount + 1

        End If

        ' score is shown through implicit conversion to text.
        scoretext.DisplayText = score

        multipliertext.DisplayText = (multiplier * 0.1) + 1

        shipspeed = 125 + (speed * 25)

        shipmaxspeed = (speed * 1.5) + 20

        ' Up takes priority: with both keys held, the ship accelerates upward.
        If tool.isKeyPressed(Keys.Up) Then

            Character.YAcceleration = shipspeed

            'Button Up

        ElseIf tool.isKeyPressed(Keys.Down) Then

            Character.YAcceleration = -shipspeed

            'Button Down

        End If

        ' Braking: moving down faster than 1.9 without Down held applies upward acceleration, and
        ' the next block does the mirror case for upward motion.
        If tool.isKeyPressed(Keys.Down) = False And Character.YVelocity < -1.9 Then

            Character.YAcceleration = shipspeed

        End If

        If tool.isKeyPressed(Keys.Up) = False And Character.YVelocity > 1.9 Then

            Character.YAcceleration = -shipspeed

        End If

        ' Inside -2 to 2 the velocity is zeroed unless a key is held, but each block spares only
        ' one key, so holding Up alone still lets the second block zero it. The ship leaves this
        ' band only when one frame of acceleration carries it past 2; at speed 0 that is 125 per
        ' second, about 2.08 over one frame at 60 frames per second.
        If Character.YVelocity < 2 And Character.YVelocity > -2 And tool.isKeyPressed(Keys.Up) = False Then

            Character.YVelocity = 0

        End If

        If Character.YVelocity > -2 And Character.YVelocity < 2 And tool.isKeyPressed(Keys.Down) = False Then

            Character.YVelocity = 0

        End If

        ' The cap applies in both directions.
        If Character.YVelocity > shipmaxspeed Then

            Character.YVelocity = shipmaxspeed

        End If

        If Character.YVelocity < -shipmaxspeed Then

            Character.YVelocity = -shipmaxspeed


        End If


        ' The shield starts only when it is ready and not already up.
        If tool.isKeyPushed(Keys.A) And reflectorpower = False And reflectortrue = True Then

            poweron.Play()

            reflectorpower = True

        End If

        ' While the shield is ready, the bar is held full at frame 20.
        If reflectortrue = True Then

            reflectorbar.CurrentFrameIndex = 20

        End If

        ' While up, the shield counts its time and tracks the ship 2 units to its left, the side
        ' the enemies come from.
        If reflectorpower = True Then

            reflectortime = reflectortime + 0.1

            reflector.X = Character.X - 2

            reflector.Y = Character.Y

        End If

        ' Past 2.1, about 22 frames, the shield switches off, parks at (50, 60), empties the bar
        ' and starts the cooldown.
        If reflectortime > 2.1 Then

            turnoff.Play()

            reflector.X = 50

            reflector.Y = 60

            reflectorpower = False

            reflectorbar.CurrentFrameIndex = 0

            reflectortime = 0

            reflectortrue = False


        End If

        ' Cooldown runs only while the shield is not ready; past 8.1, about 82 frames, the shield
        ' is ready again.
        If reflectortrue = False Then

            reflectorcooldown = reflectorcooldown + 0.1

        End If

        If reflectorcooldown > 8.1 Then

            turnon.Play()

            reflectortrue = True

            reflectorcooldown = 0

        End If

        ' Each matching check overwrites the frame, so the last one wins and the bar falls one
        ' frame per 0.1 of shield time: at time 0.55 the checks up to 0.5 pass and the frame is
        ' 16, and at 2.05 it is 1.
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

        ' Vertical wrap: leaving the top past 20 brings the ship in at -9, and leaving below -9
        ' puts it at 20.
        If Character.Y > 20 Then

            Character.Y = -9

        ElseIf Character.Y < -9 Then

            Character.Y = 20

        End If

        ' Enemies drifting past 22 re-enter at -25 with their health unchanged.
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

        ' The ElseIf chain fires at most one shot per push, using the first free slot from bullet1
        ' to bullet5. A fresh shot starts at the ship's X minus 2, which is 6, and flies left at
        ' 100, so its slot fails the X above 8 test until it is parked at 58 again.
        If tool.isKeyPushed(Keys.S) And bullet1.X > 8 And cliploaded = True Then

            lazer.Play()

            bullet1.X = Character.X - 2

            bullet1.Y = Character.Y

            bullet1.XVelocity = -100

            bulletcount = bulletcount + 1

            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) And bullet2.X > 8 And cliploaded = True Then

            lazer.Play()

            bullet2.X = Character.X - 2

            bullet2.Y = Character.Y

            bullet2.XVelocity = -100

            bulletcount = bulletcount + 1

            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) And bullet3.X > 8 And cliploaded = True Then

            lazer.Play()

            bullet3.X = Character.X - 2

            bullet3.Y = Character.Y

            bullet3.XVelocity = -100

            bulletcount = bulletcount + 1

            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) And bullet4.X > 8 And cliploaded = True Then

            lazer.Play()

            bullet4.X = Character.X - 2

            bullet4.Y = Character.Y

            bullet4.XVelocity = -100

            bulletcount = bulletcount + 1

            clip = clip - 1

        ElseIf tool.isKeyPushed(Keys.S) And bullet5.X > 8 And cliploaded = True Then

            lazer.Play()

            bullet5.X = Character.X - 2

            bullet5.Y = Character.Y

            bullet5.XVelocity = -100

            bulletcount = bulletcount + 1

            clip = clip - 1

        End If

        ' R forces a reload at any time by emptying the clip; the rest of the reload runs through
        ' the blocks below.
        If tool.isKeyPushed(Keys.R) Then

            reload.Play()

            cliploaded = False

            clip = 0
        End If

        ' An empty clip starts the reload, whether it was emptied by firing or by R.
        If clip = 0 Then

            cliploaded = False

        End If

        ' The empty click sounds once, on the frame the reload starts, because reloadcounter is
        ' still 0 only then; after R it plays together with the reload sound.
        If reloadcounter = 0 And cliploaded = False Then

            clipemty.Play()

        End If

        If cliploaded = False Then

            reloadcounter = reloadcounter + 0.1

        End If

        ' After about 50 frames the clip is full again, and the counter returns to 0, which also
        ' rearms the empty click for next time.
        If reloadcounter >= 5 Then

            reload.Play()

            cliploaded = True

            clip = 5

            reloadcounter = 0

        End If

        ' The ammo bar frame mirrors clip, from 5 down to 0.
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

        ' These distances are computed every frame, even while rockets are off, and are only
        ' compared with each other.
        distance11 = System.Math.Sqrt(((missle1.X - enemy1.X) * (missle1.X - enemy1.X) + (missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y)))

        distance12 = System.Math.Sqrt(((missle1.X - enemy2.X) * (missle1.X - enemy2.X) + (missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y)))

        distance13 = System.Math.Sqrt(((missle1.X - enemy3.X) * (missle1.X - enemy3.X) + (missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y)))

        distance14 = System.Math.Sqrt(((missle1.X - enemy4.X) * (missle1.X - enemy4.X) + (missle1.Y - enemy4.Y) * (missle1.Y - enemy4.Y)))

        distance21 = System.Math.Sqrt(((missle2.X - enemy1.X) * (missle2.X - enemy1.X) + (missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y)))

        distance22 = System.Math.Sqrt(((missle2.X - enemy2.X) * (missle2.X - enemy2.X) + (missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y)))

        distance23 = System.Math.Sqrt(((missle2.X - enemy3.X) * (missle2.X - enemy3.X) + (missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y)))

        distance24 = System.Math.Sqrt(((missle2.X - enemy4.X) * (missle2.X - enemy4.X) + (missle2.Y - enemy4.Y) * (missle2.Y - enemy4.Y)))

        ' Missile launching, steering, hits and blast damage run only while rocketson is True;
        ' with it False, missiles already in flight keep their last velocity and acceleration.
        If rocketson = True Then


            ' Both missiles launch together, and only when both are parked beyond X 11. They start
            ' 1 unit left of the ship, one above and one below, and speed up leftward at 20 units
            ' per second squared rather than moving at a fixed speed.
            If tool.isKeyPushed(Keys.D) And missle1.X > 11 And missle2.X > 11 Then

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

            ' Locks missile1 on the enemy whose distance is strictly larger than all three others,
            ' and only if that enemy is left of X = 4. Ties lock nothing. While the test fails,
            ' seekingtarget1 stays True and the test repeats each frame.
            If distance11 > distance12 And distance11 > distance13 And distance11 > distance14 And enemy1.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 1
                seekingtarget1 = False
            End If


            If distance12 > distance11 And distance12 > distance13 And distance12 > distance14 And enemy2.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 2
                seekingtarget1 = False
            End If

            If distance13 > distance11 And distance13 > distance12 And distance13 > distance14 And enemy3.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 3
                seekingtarget1 = False
            End If


            If distance14 > distance11 And distance14 > distance12 And distance14 > distance13 And enemy4.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 4
                seekingtarget1 = False
            End If

            ' Same rule for missile2, using seekingtarget2. The two missiles pick independently,
            ' and a clash is settled just below.
            If distance21 > distance22 And distance21 > distance23 And distance21 > distance24 And enemy1.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 1
                seekingtarget2 = False
            End If


            If distance22 > distance21 And distance22 > distance23 And distance22 > distance24 And enemy2.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 2
                seekingtarget2 = False
            End If

            If distance23 > distance21 And distance23 > distance22 And distance23 > distance24 And enemy3.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 3
                seekingtarget2 = False
            End If


            If distance24 > distance21 And distance24 > distance22 And distance24 > distance23 And enemy4.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 4
                seekingtarget2 = False
            End If

            ' When both missiles chose the same enemy, missle1 moves to the next index, so both on
            ' 2 gives missle1 target 3. Both still at 0 before any lock also gives missle1 target
            ' 1, and a shared 4 gives 5, which no steering check below matches.
            If target1 = target2 Then

                target1 = target1 + 1

            End If

            ' Steering sets only vertical speed, 8 units per second toward the target's Y; with Y
            ' exactly equal the last speed is kept, and horizontal motion stays with the launch
            ' acceleration.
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

            ' A missile touching an enemy deals no damage itself: it spawns its blast at its own
            ' spot, parks at X 60 with all motion cleared, and clears misslecheck, which also
            ' stops the other missile from locking. Damage comes from the blast overlap checks
            ' further down.
            If missle1.CollideAgainst(enemy1) Then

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

            If missle1.CollideAgainst(enemy2) Then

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

            If missle1.CollideAgainst(enemy3) Then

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

            If missle1.CollideAgainst(enemy4) Then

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


            If missle2.CollideAgainst(enemy1) Then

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

            If missle2.CollideAgainst(enemy2) Then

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

            If missle2.CollideAgainst(enemy3) Then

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

            If missle2.CollideAgainst(enemy4) Then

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

            ' A blast is hidden and reset once its animation passes frame 5.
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

            ' A missile that flies past X -22 without hitting resets the multiplier and is parked
            ' as after a hit.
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

            ' A blast damages each enemy it overlaps by playerdmg on every frame of overlap, so
            ' one blast can hit an enemy several times before it ends. The missile is parked again
            ' here, which changes nothing if it already is.
            If missleexplosion1.CollideAgainst(enemy1) Then

                enemy1health = enemy1health - playerdmg

                enemyhit1 = True

                missle1.X = 60

                missle1.XVelocity = 0

                missle1.YVelocity = 0

                missle1.XAcceleration = 0

                missle1.YAcceleration = 0

                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy2) Then

                enemy2health = enemy2health - playerdmg

                enemyhit2 = True

                missle1.X = 60

                missle1.XVelocity = 0

                missle1.YVelocity = 0

                missle1.XAcceleration = 0

                missle1.YAcceleration = 0

                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy3) Then

                enemy3health = enemy3health - playerdmg

                enemyhit3 = True
                missle1.X = 60

                missle1.XVelocity = 0

                missle1.YVelocity = 0

                missle1.XAcceleration = 0

                missle1.YAcceleration = 0

                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy4) Then

                enemy4health = enemy4health - playerdmg

                enemyhit4 = True

                missle1.X = 60

                missle1.XVelocity = 0

                missle1.YVelocity = 0

                missle1.XAcceleration = 0

                missle1.YAcceleration = 0

                target1 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy1) Then

                enemy1health = enemy1health - playerdmg

                enemyhit1 = True

                missle2.X = 60

                missle2.XVelocity = 0

                missle2.YVelocity = 0

                missle2.XAcceleration = 0

                missle2.YAcceleration = 0

                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy2) Then

                enemy2health = enemy2health - playerdmg

                enemyhit2 = True

                missle2.X = 60

                missle2.XVelocity = 0

                missle2.YVelocity = 0

                missle2.XAcceleration = 0

                missle2.YAcceleration = 0

                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy3) Then

                enemy3health = enemy3health - playerdmg

                enemyhit3 = True

                missle2.X = 60

                missle2.XVelocity = 0

                missle2.YVelocity = 0

                missle2.XAcceleration = 0

                missle2.YAcceleration = 0

                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy4) Then

                enemy4health = enemy4health - playerdmg

                enemyhit4 = True
                missle2.X = 60

                missle2.XVelocity = 0

                missle2.YVelocity = 0

                missle2.XAcceleration = 0

                missle2.YAcceleration = 0

                target2 = 0

            End If

        End If

        ' A player shot past X -23 is a miss: the multiplier drops to 0 at once, and the slot is
        ' parked at 58, which frees it.
        If bullet1.X < -23 Then

            multiplier = 0

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            bullet1.XVelocity = 0

            bullet1.X = 58

            bulletcount = bulletcount - 1

        End If

        If bullet2.X < -23 Then

            multiplier = 0

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            bullet2.XVelocity = 0

            bullet2.X = 58

            bulletcount = bulletcount - 1

        End If

        If bullet3.X < -23 Then

            multiplier = 0

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            bullet3.XVelocity = 0

            bullet3.X = 58

            bulletcount = bulletcount - 1

        End If

        If bullet4.X < -23 Then

            multiplier = 0

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            bullet4.XVelocity = 0

            bullet4.X = 58

            bulletcount = bulletcount - 1

        End If

        If bullet5.X < -23 Then

            multiplier = 0

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            bullet5.XVelocity = 0

            bullet5.X = 58

            bulletcount = bulletcount - 1

        End If

        ' A player shot touching an enemy costs that enemy playerdmg and is parked at 58; these
        ' are independent Ifs, run in order for each shot and enemy pair.
        If bullet1.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet1.X = 58

            bullet1.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet1.X = 58

            bullet1.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet1.X = 58

            bullet1.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet1.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet1.X = 58

            bullet1.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet2.X = 58

            bullet2.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet2.X = 58

            bullet2.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet2.X = 58

            bullet2.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet2.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet2.X = 58

            bullet2.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet3.X = 58

            bullet3.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet3.X = 58

            bullet3.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet3.X = 58

            bullet3.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet3.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet3.X = 58

            bullet3.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet4.X = 58

            bullet4.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet4.X = 58

            bullet4.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet4.X = 58

            bullet4.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet4.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet4.X = 58

            bullet4.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet5.X = 58

            bullet5.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet5.X = 58

            bullet5.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet5.X = 58

            bullet5.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        If bullet5.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet5.X = 58

            bullet5.XVelocity = 0

            bulletcount = bulletcount - 1

        End If

        ' Enemy shots also hurt enemies, at the player's damage value, so a shot the shield sends
        ' back can damage them. The shot is parked at 58, and since that X is above 20, its enemy
        ' can fire it again.
        If bullet7.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet7.X = 58

            bullet7.XVelocity = 0

        End If

        If bullet7.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet7.X = 58

            bullet7.XVelocity = 0

        End If

        If bullet7.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet7.X = 58

            bullet7.XVelocity = 0

        End If

        If bullet7.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet7.X = 58

            bullet7.XVelocity = 0

        End If

        If bullet8.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet8.X = 58

            bullet8.XVelocity = 0

        End If

        If bullet8.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet8.X = 58

            bullet8.XVelocity = 0

        End If

        If bullet8.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet8.X = 58

            bullet8.XVelocity = 0

        End If

        If bullet8.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet8.X = 58

            bullet8.XVelocity = 0

        End If

        If bullet9.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet9.X = 58

            bullet9.XVelocity = 0

        End If

        If bullet9.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet9.X = 58

            bullet9.XVelocity = 0

        End If

        If bullet9.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet9.X = 58

            bullet9.XVelocity = 0

        End If

        If bullet9.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet9.X = 58

            bullet9.XVelocity = 0

        End If

        If bullet10.CollideAgainst(enemy1) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            bullet10.X = 58

            bullet10.XVelocity = 0

        End If

        If bullet10.CollideAgainst(enemy2) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            bullet10.X = 58

            bullet10.XVelocity = 0

        End If

        If bullet10.CollideAgainst(enemy3) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            bullet10.X = 58

            bullet10.XVelocity = 0

        End If

        If bullet10.CollideAgainst(enemy4) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            bullet10.X = 58

            bullet10.XVelocity = 0

        End If

        ' Armor scales enemy damage as 1 / (1 + 0.2 * armor): armor 0 gives 1, armor 5 gives 0.5,
        ' and armor 10 gives about 0.333. Health loses the exact value; rounding to one decimal
        ' happens afterward, only for the popup text.
        enemydmg = 1 / ((armor * 0.2) + 1)

        ' An enemy shot hitting the ship plays the hit sound, shows the damage popup drifting up
        ' from the ship, and moves the shot to X 50 without clearing its speed.
        If bullet7.CollideAgainst(Character) Then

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

        If bullet8.CollideAgainst(Character) Then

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

        If bullet9.CollideAgainst(Character) Then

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

        If bullet10.CollideAgainst(Character) Then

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

        ' The player popup stays for about 51 frames, then is parked at X 50.
        If playerhitcheck = True Then

            playerhitcounter = playerhitcounter + 0.1

        End If

        If playerhitcounter > 5 Then

            playerhitcheck = False

            playerdmgtxt.X = 50

            playerdmgtxt.YVelocity = 0

            playerhitcounter = 0

        End If

        ' Touching an enemy reverses the ship's vertical speed and adds 1, or 2 for enemy3 and
        ' enemy4, so a ship moving at -10 comes away at 11 or 12. That new speed is stored, and
        ' the enemy is marked as knocked.
        If Character.CollideAgainst(enemy1) Then

            Character.YVelocity = -Character.YVelocity + 1

            collisionvelocity1 = Character.YVelocity

            Collisionenemy1 = True

        End If

        If Character.CollideAgainst(enemy2) Then

            Character.YVelocity = -Character.YVelocity + 1

            collisionvelocity2 = Character.YVelocity

            Collisionenemy2 = True

        End If

        If Character.CollideAgainst(enemy3) Then

            Character.YVelocity = -Character.YVelocity + 2

            collisionvelocity3 = Character.YVelocity

            Collisionenemy3 = True

        End If

        If Character.CollideAgainst(enemy4) Then

            Character.YVelocity = -Character.YVelocity + 2

            collisionvelocity4 = Character.YVelocity

            collisionenemy4 = True

        End If

        ' A knocked enemy moves vertically opposite to the stored ship speed plus 0.1, loses 0.1
        ' of horizontal speed every frame and spins at 10.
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

        ' An enemy pushed past Y 11 or below -11 takes playerdmg, ends its knock-back and sets its
        ' explosion flag; this check repeats every frame the enemy stays out there.
        If enemy1.Y > 11 Or enemy1.Y < -11 Then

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

        ' A non-knocked enemy has its path reset each frame: a fresh horizontal speed from 5 to
        ' 10, no vertical speed, no spin and a fixed rotation. The speed is re-rolled every frame,
        ' not once per pass.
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

        ' While the ship overlaps an enemy left of X 8, it is nudged 1 unit away from it each
        ' frame: up if above the enemy's centre, down if below.
        If Character.CollideAgainst(enemy1) And enemy1.X < 8 And Character.Y > enemy1.Y Then

            Character.Y = Character.Y + 1

        End If

        If Character.CollideAgainst(enemy2) And enemy2.X < 8 And Character.Y > enemy2.Y Then

            Character.Y = Character.Y + 1

        End If

        If Character.CollideAgainst(enemy3) And enemy3.X < 8 And Character.Y > enemy3.Y Then

            Character.Y = Character.Y + 1

        End If

        If Character.CollideAgainst(enemy4) And enemy4.X < 8 And Character.Y > enemy4.Y Then

            Character.Y = Character.Y + 1

        End If

        If Character.CollideAgainst(enemy1) And enemy1.X < 8 And Character.Y < enemy1.Y Then

            Character.Y = Character.Y - 1

        End If

        If Character.CollideAgainst(enemy2) And enemy2.X < 8 And Character.Y < enemy2.Y Then

            Character.Y = Character.Y - 1

        End If

        If Character.CollideAgainst(enemy3) And enemy3.X < 8 And Character.Y < enemy3.Y Then

            Character.Y = Character.Y - 1

        End If

        If Character.CollideAgainst(enemy4) And enemy4.X < 8 And Character.Y < enemy4.Y Then

            Character.Y = Character.Y - 1

        End If

        ' Enemy overlap is checked in both directions, so each enemy of a pair takes playerdmg and
        ' ends its knock-back; only the enemy1 and enemy2 pair plays the death sound here.
        If enemy1.CollideAgainst(enemy2) Then

            Death.Play()
            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            Collisionenemy1 = False

            enemyexplosioncheck1 = True

        End If

        If enemy1.CollideAgainst(enemy3) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            Collisionenemy1 = False

            enemyexplosioncheck1 = True

        End If

        If enemy1.CollideAgainst(enemy4) Then

            enemy1health = enemy1health - playerdmg

            enemyhit1 = True

            Collisionenemy1 = False

            enemyexplosioncheck1 = True

        End If

        If enemy2.CollideAgainst(enemy1) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            Collisionenemy2 = False

            enemyexplosioncheck2 = True

        End If

        If enemy2.CollideAgainst(enemy3) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            Collisionenemy2 = False

            enemyexplosioncheck2 = True

        End If

        If enemy2.CollideAgainst(enemy4) Then

            enemy2health = enemy2health - playerdmg

            enemyhit2 = True

            Collisionenemy2 = False

            enemyexplosioncheck2 = True

        End If

        If enemy3.CollideAgainst(enemy1) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            Collisionenemy3 = False

            enemyexplosioncheck3 = True

        End If

        If enemy3.CollideAgainst(enemy2) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            Collisionenemy3 = False

            enemyexplosioncheck3 = True

        End If

        If enemy3.CollideAgainst(enemy4) Then

            enemy3health = enemy3health - playerdmg

            enemyhit3 = True

            Collisionenemy3 = False

            enemyexplosioncheck3 = True

        End If

        If enemy4.CollideAgainst(enemy1) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            collisionenemy4 = False

            enemyexplosioncheck4 = True

        End If

        If enemy4.CollideAgainst(enemy2) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            collisionenemy4 = False

            enemyexplosioncheck4 = True

        End If

        If enemy4.CollideAgainst(enemy3) Then

            enemy4health = enemy4health - playerdmg

            enemyhit4 = True

            collisionenemy4 = False

            enemyexplosioncheck4 = True

        End If


        ' A shot touching the shield is moved 2 units left of it and sent back: speed 20 becomes
        ' -20, toward the enemies, where the enemy-shot checks above make it damage them. If it
        ' misses, it reaches X -30 and is parked at 30.
        If bullet7.CollideAgainst(reflector) Then

            reflect.Play()

            bullet7.X = reflector.X - 2

            bullet7.XVelocity = -bullet7.XVelocity

        End If

        If bullet8.CollideAgainst(reflector) Then

            reflect.Play()

            bullet8.X = reflector.X - 2

            bullet8.XVelocity = -bullet8.XVelocity

        End If


        If bullet9.CollideAgainst(reflector) Then

            reflect.Play()
            bullet9.X = reflector.X - 2

            bullet9.XVelocity = -bullet9.XVelocity

        End If

        If bullet10.CollideAgainst(reflector) Then
            reflect.Play()
            bullet10.X = reflector.X - 2

            bullet10.XVelocity = -bullet10.XVelocity

        End If

        ' On a hit flag, the enemy's popup is placed on it, shows playerdmg and rises at 3; the
        ' flag is cleared so the popup is placed once and its timer starts.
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

        ' Popups hide after their counter passes 2, about 21 frames.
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

        ' A kill resets health to 5 for the next pass, records the explosion position, and raises
        ' the score after the multiplier goes up. addedscore is an Integer, so 1 + 0.1 *
        ' multiplier is rounded on assignment, with ties to even: multiplier 4 gives 1.4 and then
        ' 1, 6 gives 2, and 15 gives 2.5 and then 2. The enemy re-enters at X -25 at a random Y
        ' from -7 to 10.
        If enemy1health <= 0 Then

            enemy1health = 5

            Death.Play()

            explosionX1 = enemy1.X

            explosionY1 = enemy1.Y

            enemy1.Animate = True

            killcount = killcount + 1

            multiplier = multiplier + 1

            addedscore = 1 + (1 * (multiplier * 0.1))

            score = score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            scoretext.DisplayText = score

            enemyexplosioncheck1 = True

            enemy1.X = -25

            enemy1.Y = FlatRedBallServices.Random.Next(-7, 11)

        End If

        If enemy2health <= 0 Then

            enemy2health = 5

            Death.Play()

            explosionX2 = enemy2.X

            explosionY2 = enemy2.Y

            enemy2.Animate = True

            killcount = killcount + 1

            multiplier = multiplier + 1

            addedscore = 1 + (1 * (multiplier * 0.1))

            score = score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            scoretext.DisplayText = score

            enemyexplosioncheck2 = True

            enemy2.X = -25

            enemy2.Y = FlatRedBallServices.Random.Next(-7, 11)


        End If


        If enemy3health <= 0 Then

            enemy3health = 5

            Death.Play()

            explosionX3 = enemy3.X

            explosionY3 = enemy3.Y

            enemy3.Animate = True

            killcount = killcount + 1

            multiplier = multiplier + 1

            addedscore = 1 + (1 * (multiplier * 0.1))

            score = score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            scoretext.DisplayText = score

            enemyexplosioncheck3 = True

            enemy3.X = -25

            enemy3.Y = FlatRedBallServices.Random.Next(-7, 11)


        End If


        If enemy4health <= 0 Then
            enemy4health = 5

            Death.Play()

            explosionX4 = enemy4.X

            explosionY4 = enemy4.Y

            enemy4.Animate = True

            killcount = killcount + 1

            multiplier = multiplier + 1

            addedscore = 1 + (1 * (multiplier * 0.1))

            score = score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1

            scoretext.DisplayText = score

            enemyexplosioncheck4 = True

            enemy4.X = -25

            enemy4.Y = FlatRedBallServices.Random.Next(-7, 11)
        End If


        ' A player shot touching an enemy shot cancels it: the enemy shot is parked at 50 and
        ' stopped, while the player's shot keeps flying.
        If bullet1.CollideAgainst(bullet7) Then

            bullet7.X = 50

            bullet7.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet8) Then

            bullet8.X = 50

            bullet8.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet9) Then

            bullet9.X = 50

            bullet9.XVelocity = 0

        End If

        If bullet1.CollideAgainst(bullet10) Then

            bullet10.X = 50

            bullet10.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet7) Then

            bullet7.X = 50

            bullet7.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet8) Then

            bullet8.X = 50

            bullet8.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet9) Then

            bullet9.X = 50

            bullet9.XVelocity = 0

        End If

        If bullet2.CollideAgainst(bullet10) Then

            bullet10.X = 50

            bullet10.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet7) Then

            bullet7.X = 50

            bullet7.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet8) Then

            bullet8.X = 50

            bullet8.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet9) Then

            bullet9.X = 50

            bullet9.XVelocity = 0

        End If

        If bullet3.CollideAgainst(bullet10) Then

            bullet10.X = 50

            bullet10.XVelocity = 0

        End If

        If bullet4.CollideAgainst(bullet7) Then

            bullet7.X = 50

            bullet7.XVelocity = 0

        End If

        If bullet4.CollideAgainst(bullet8) Then

            bullet8.X = 50

            bullet8.XVelocity = 0

        End If

        If bullet4.CollideAgainst(bullet10) Then

            bullet10.X = 50

            bullet10.XVelocity = 0

        End If

        If bullet4.CollideAgainst(bullet9) Then

            bullet9.X = 50

            bullet9.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet7) Then

            bullet7.X = 50

            bullet7.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet8) Then

            bullet8.X = 50

            bullet8.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet9) Then

            bullet9.X = 50

            bullet9.XVelocity = 0

        End If

        If bullet5.CollideAgainst(bullet10) Then

            bullet10.X = 50

            bullet10.XVelocity = 0

        End If

        ' While an explosion flag is set, the explosion sits at the recorded death spot and plays.
        If enemyexplosioncheck1 = True Then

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

        If enemyexplosioncheck1 = True Then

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

        ' At frame 6 the explosion is reset, hidden, and its flag cleared.
        If enemyexplosion1.CurrentFrameIndex >= 6 Then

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

        ' The last matching check wins, so the frame is health rounded up, between 1 and 10:
        ' health 6.5 gives frame 7, and 0.4 gives frame 1. At 0 or below it also shows frame 1.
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

        ' Background sprites past X 22 restart at a random X from -35 to -26, which varies when
        ' each one comes back into view.
        If galaxy1.X > 22 Then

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

        ' Thresholds are re-rolled each frame to values from 5 to 9, so the trigger point varies
        ' from frame to frame rather than once per shot.
        firethreshold1 = FlatRedBallServices.Random.Next(5, 10)

        firethreshold2 = FlatRedBallServices.Random.Next(5, 10)

        firethreshold3 = FlatRedBallServices.Random.Next(5, 10)

        firethreshold4 = FlatRedBallServices.Random.Next(5, 10)

        ' An enemy fires when the timer sprite's X passes its threshold, its shot slot is parked
        ' past X 20, and the enemy is between X -20 and 0. The shot starts 2 units right of the
        ' enemy, toward the ship, at 20 units per second.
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

        ' Shots sent back by the shield that fly past X -30 are parked at 30, which frees them to
        ' fire again.
        If bullet7.X < -30 Then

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

        ' The firing clock restarts at 0 after X 10, giving each enemy a new firing window on each
        ' pass.
        If timer.X > 10 Then

            timer.X = 0

        End If
        ' Winning at 500 points adds half the score to cash and raises level to 5 only if it is 4
        ' or lower, so a win never lowers progress. The scene, texts and sprites are then removed
        ' before moving to the results screen.
        If score >= 500 Then

            cash = cash + (score / 2)

            If level <= 4 Then

                level = 5

            End If

            ' The same removal list appears in the loss branch below, so an asset added to one
            ' list needs adding to the other.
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

            ' MoveToScreen hands control to the gameResults screen by its full type name.
            MoveToScreen(GetType(Screens.gameResults).FullName)


        End If


        ' It is the losing end of the level.
        If health <= 0 And Not IsActivityFinished Then

            ' Losing also pays half the score into cash but leaves level unchanged.
            levelfail.Play()
            cash = cash + (score / 2)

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

            ' Both endings go to the same results screen.
            MoveToScreen(GetType(Screens.gameResults).FullName)

        End If

    End Sub

    ''' <summary>
    ''' Empty; the level clears its own sprites and texts in CustomActivity when it ends.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub

    ''' <summary>
    ''' Empty hook called at the end of LoadStaticContent, after the content-manager check.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

#End Region

End Class
