''' <summary>
''' Runs one level of a side-view shooter on FlatRedBall: the player's ship holds a fixed column and
''' moves only up and down, while four reusable enemies drift in from the left. CustomInitialize,
''' reached through Initialize and AddToManagers, loads the scene, sprites, sounds and texts and
''' sets the starting values. CustomActivity then runs once per frame and holds nearly every game
''' rule in shared fields, with most timers counting 0.1 per call. Objects out of play are parked at
''' large X values, and each "free to use" test compares X against a threshold. The level ends when
''' the score reaches 700 or health reaches 0; everything is then removed and the game moves to the
''' gameResults screen.
''' </summary>
Public Class level6
    Inherits Screen
#Region "Initialize"

    Public Sub New()
        ' Registers with the base Screen under the screen name level6.
        MyBase.New("level6")
    End Sub

    ''' <summary>
    ''' LoadStaticContent runs first, so its content manager guard can throw before anything is
    ''' built; PostInitialize and the base Initialize follow. Sprites, sounds and texts are created
    ''' only inside AddToManagers, by way of CustomInitialize. Calling this with shouldAddToManagers
    ''' False therefore leaves every gameplay field Nothing until AddToManagers is called, yet
    ''' CustomActivity reads those fields without checks on its first frame.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)
        LoadStaticContent(ContentManagerName)
        PostInitialize()
        MyBase.Initialize(shouldAddToManagers)
        If shouldAddToManagers Then
            AddToManagers()
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Base registration comes first, then the empty AddToManagersBottomUp hook, and
    ''' CustomInitialize comes last; every gameplay object is made in that final call.
    ''' </summary>
    Public Overrides Sub AddToManagers()
        MyBase.AddToManagers()
        AddToManagersBottomUp()
        CustomInitialize()
    End Sub
    ''' <summary>
    ''' Both the paused and the unpaused branch are empty. Game rules run after the base Activity
    ''' and only while IsActivityFinished is False, so no frame rules run once the screen has
    ''' finished.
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
    ''' CustomDestroy, which has no body, runs after the base teardown. The sprites and texts this
    ''' level makes are removed in CustomActivity when the level ends, not here.
    ''' </summary>
    Public Overrides Sub Destroy()
        MyBase.Destroy()


        CustomDestroy()

    End Sub
    ''' <summary>
    ''' The flag is set and then given back its saved value with nothing in between, so the shared
    ''' ShapeManager setting ends as it began.
    ''' </summary>
    Public Overridable Sub PostInitialize()
        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
    End Sub
    ''' <summary>
    ''' AddToManagers calls this before CustomInitialize; it does nothing in this class.
    ''' </summary>
    Public Overridable Sub AddToManagersBottomUp()

    End Sub
    Public Overridable Sub ConvertToManuallyUpdated()

    End Sub
    ''' <summary>
    ''' Shared by every instance and never reset, so once any load has used the global content
    ''' manager the flag stays True for the life of the process.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False
    ''' <summary>
    ''' Enforces an order on content manager names: loading with the global manager sets the flag,
    ''' and any later load with another name throws. The reverse order, another manager first and
    ''' the global one after, passes. CustomLoadStaticContent runs only when no exception was
    ''' thrown.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)
        If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If
        CustomLoadStaticContent(contentManagerName)
    End Sub
    ''' <summary>
    ''' Like GetFile, returns Nothing for every memberName.
    ''' </summary>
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
    #Region "Fields"
''' <summary>
''' The ship the player steers. CustomInitialize picks one of two ship sprites for it from
''' globalVariables.currentship and pins it at X 8; after that only its Y changes, through
''' acceleration, speed clamping, wrapping and being pushed by enemies.
''' </summary>
Dim Character As FlatRedBall.Sprite
''' <summary>
''' The ship sprite not chosen as Character. CustomActivity never moves it; it is only removed when
''' the level ends.
''' </summary>
Dim extraship As FlatRedBall.Sprite
''' <summary>
''' The shield sprite. While reflectorpower is set it sits beside the ship each frame; after
''' shutdown it is parked at (50, 60). Enemy shots that touch it are sent back the other way.
''' </summary>
Dim reflector As FlatRedBall.Sprite
''' <summary>
''' bullet1 to bullet5 are the player's five shots. A shot is free to fire when its X is above 8,
''' which holds at its parked spot of 58; a fired shot starts at X 6 and flies left at 100.
''' </summary>
Dim bullet1 As FlatRedBall.Sprite
Dim bullet2 As FlatRedBall.Sprite
Dim bullet3 As FlatRedBall.Sprite
Dim bullet4 As FlatRedBall.Sprite
Dim bullet5 As FlatRedBall.Sprite
''' <summary>
''' bullet7 to bullet10 are the shots of enemy1 to enemy4, in that order. A shot is free when its X
''' is above 20, which both of its parking spots, 30 and 50, satisfy. Fired shots fly right at 20
''' toward the ship.
''' </summary>
Dim bullet7 As FlatRedBall.Sprite
Dim bullet8 As FlatRedBall.Sprite
Dim bullet9 As FlatRedBall.Sprite
Dim bullet10 As FlatRedBall.Sprite
''' <summary>
''' The two homing missiles, launched together. They count as ready only while both have an X above
''' 11; after a hit or a miss each is parked at X 60 with all velocity and acceleration cleared.
''' </summary>
Dim missle1 As FlatRedBall.Sprite
Dim missle2 As FlatRedBall.Sprite
''' <summary>
''' enemy1 to enemy4 drift right from the left side, wrap from X above 22 back to -25, and are
''' reused on death rather than removed: their health resets to 7 and they respawn at X -25.
''' </summary>
Dim enemy1 As FlatRedBall.Sprite
Dim enemy2 As FlatRedBall.Sprite
Dim enemy3 As FlatRedBall.Sprite
Dim enemy4 As FlatRedBall.Sprite
''' <summary>
''' One explosion per enemy, drawn at that enemy's explosionX and explosionY while its
''' enemyexplosioncheck flag is set.
''' </summary>
Dim enemyexplosion1 As FlatRedBall.Sprite
Dim enemyexplosion2 As FlatRedBall.Sprite
Dim enemyexplosion3 As FlatRedBall.Sprite
Dim enemyexplosion4 As FlatRedBall.Sprite
''' <summary>
''' One blast per missile, placed at the point of impact. It deals playerdmg to each enemy it
''' overlaps on every frame it stays there.
''' </summary>
Dim missleexplosion1 As FlatRedBall.Sprite
Dim missleexplosion2 As FlatRedBall.Sprite
''' <summary>
''' galaxy1, galaxy2 and star1 to star15 are background sprites that drift right at random speeds
''' from 5 to 10 and jump back to a random X after passing 22.
''' </summary>
Dim galaxy1 As FlatRedBall.Sprite
Dim galaxy2 As FlatRedBall.Sprite
Dim star1 As FlatRedBall.Sprite
Dim star2 As FlatRedBall.Sprite
Dim star3 As FlatRedBall.Sprite
Dim star4 As FlatRedBall.Sprite
Dim star5 As FlatRedBall.Sprite
Dim star6 As FlatRedBall.Sprite
Dim star7 As FlatRedBall.Sprite
Dim star8 As FlatRedBall.Sprite
Dim star9 As FlatRedBall.Sprite
Dim star10 As FlatRedBall.Sprite
Dim star11 As FlatRedBall.Sprite
Dim star12 As FlatRedBall.Sprite
Dim star13 As FlatRedBall.Sprite
Dim star14 As FlatRedBall.Sprite
Dim star15 As FlatRedBall.Sprite
''' <summary>
''' Used only as a clock: it moves right at 5, is put back to 0 once past 10, and enemies may fire
''' while its X is above their firethreshold.
''' </summary>
Dim timer As FlatRedBall.Sprite
''' <summary>
''' Shows health in frames 1 to 10, chosen by hand near the end of CustomActivity rather than by
''' animation.
''' </summary>
Dim healthbar As FlatRedBall.Sprite
''' <summary>
''' armor1 to armor5, damage1 to damage5 and speed1 to speed5 are upgrade badges. At most one of
''' each set follows the ship, chosen by the tier of the matching globalVariables value; the rest
''' are parked at X 50.
''' </summary>
Dim armor1 As FlatRedBall.Sprite
Dim armor2 As FlatRedBall.Sprite
Dim armor3 As FlatRedBall.Sprite
Dim armor4 As FlatRedBall.Sprite
Dim armor5 As FlatRedBall.Sprite
Dim damage1 As FlatRedBall.Sprite
Dim damage2 As FlatRedBall.Sprite
Dim damage3 As FlatRedBall.Sprite
Dim damage4 As FlatRedBall.Sprite
Dim damage5 As FlatRedBall.Sprite
Dim speed1 As FlatRedBall.Sprite
Dim speed2 As FlatRedBall.Sprite
Dim speed3 As FlatRedBall.Sprite
Dim speed4 As FlatRedBall.Sprite
Dim speed5 As FlatRedBall.Sprite
''' <summary>
''' Shows shield charge in frames 0 to 20: 20 when charged, falling one frame per 0.1 of
''' reflectortime while in use, and 0 during cooldown.
''' </summary>
Dim reflectorbar As FlatRedBall.Sprite
''' <summary>
''' Its frame index is kept equal to clip, from 0 to 5.
''' </summary>
Dim ammobar As FlatRedBall.Sprite
Dim uibg As FlatRedBall.Sprite
''' <summary>
''' Launcher badge that follows the ship only while globalVariables.rockets is True.
''' </summary>
Dim rocketlauncher As FlatRedBall.Sprite
''' <summary>
''' One fire threshold per enemy, drawn again each frame and compared against timer.X.
''' </summary>
Dim firethreshold1 As Integer
Dim firethreshold2 As Integer
Dim firethreshold3 As Integer
Dim firethreshold4 As Integer
''' <summary>
''' Points for one kill; the Double formula behind it is rounded to a whole number when assigned.
''' </summary>
Dim addedscore As Integer
''' <summary>
''' 0, 1 or 2 from Random.Next(0, 3); 1 and 2 each start a track, while 0 starts none and leads to a
''' new draw on the next frame.
''' </summary>
Dim songchoice As Integer
''' <summary>
''' The enemy number, 1 to 4, that each missile steers toward; 0 means none. Set back to 0 when its
''' missile hits or is lost.
''' </summary>
Dim target1 As Integer
Dim target2 As Integer
''' <summary>
''' Each enemy starts at 7 and returns to 7 on death. Every hit subtracts playerdmg, so with damage
''' 0 an enemy takes 7 hits, and with damage 2, where playerdmg is 3, it takes 3.
''' </summary>
Dim enemy1health As Integer
Dim enemy2health As Integer
Dim enemy3health As Integer
Dim enemy4health As Integer
''' <summary>
''' Damage of each player hit, recomputed every frame as globalVariables.damage + 1.
''' </summary>
Dim playerdmg As Integer
''' <summary>
''' Raised on each player shot and lowered when one of bullet1 to bullet5 hits or leaves the left
''' edge; bullet7 to bullet10 never change it.
''' </summary>
Dim bulletcount As Integer
''' <summary>
''' The ship's vertical speed as an Integer for the speed readout; assigning the Double to it rounds
''' it.
''' </summary>
Dim characterspeed As Integer
''' <summary>
''' Rounds left, 0 to 5. Reaching 0 clears cliploaded, which starts the reload timer.
''' </summary>
Dim clip As Integer
''' <summary>
''' Set when that enemy dies or crashes into the wall band or another enemy; while set, its
''' explosion sprite is shown and animated.
''' </summary>
Dim enemyexplosioncheck1 As Boolean
Dim enemyexplosioncheck2 As Boolean
Dim enemyexplosioncheck3 As Boolean
Dim enemyexplosioncheck4 As Boolean
''' <summary>
''' Set on each frame a new track is drawn; it starts the song label's slide down and is cleared at
''' once.
''' </summary>
Dim songstart As Boolean
''' <summary>
''' True while the shield is deployed.
''' </summary>
Dim reflectorpower As Boolean
''' <summary>
''' True when the shield is charged and may be deployed. It stays True while the shield is up, is
''' cleared at shutdown, and is set again when the cooldown ends.
''' </summary>
Dim reflectortrue As Boolean
''' <summary>
''' Set when the ship bumps that enemy. While set, the enemy is knocked away and spun instead of
''' getting a fresh random speed each frame; crashing into the wall band or another enemy clears it.
''' </summary>
Dim Collisionenemy1 As Boolean
Dim Collisionenemy2 As Boolean
Dim Collisionenemy3 As Boolean
Dim collisionenemy4 As Boolean
''' <summary>
''' Shared by both missiles: set on launch and cleared when either missile hits or is lost. Target
''' picking for both missiles needs it set.
''' </summary>
Dim misslecheck As Boolean
''' <summary>
''' True from launch until missile 1 picks a target, so missile 1 picks at most once per launch.
''' </summary>
Dim seekingtarget1 As Boolean
''' <summary>
''' Same as seekingtarget1, for missile 2.
''' </summary>
Dim seekingtarget2 As Boolean
Dim misslecountcheck1 As Boolean
Dim misslecountcheck2 As Boolean
''' <summary>
''' One-frame signal that a damage popup should appear over that enemy; it is cleared as soon as the
''' popup is placed.
''' </summary>
Dim enemyhit1 As Boolean
Dim enemyhit2 As Boolean
Dim enemyhit3 As Boolean
Dim enemyhit4 As Boolean
''' <summary>
''' True while that enemy's damage popup is showing; it keeps the matching hit counter running.
''' </summary>
Dim enemy1counterstr As Boolean
Dim enemy2counterstr As Boolean
Dim enemy3counterstr As Boolean
Dim enemy4counterstr As Boolean
''' <summary>
''' True while the player's damage popup is showing; it keeps playerhitcounter running.
''' </summary>
Dim playerhitcheck As Boolean
''' <summary>
''' Whether shooting is allowed. It is False from the moment clip reaches 0, or R is pressed, until
''' the reload timer refills the clip.
''' </summary>
Dim cliploaded As Boolean
''' <summary>
''' Starts at 10. Each enemy shot that reaches the ship subtracts enemydmg, and 0 or less ends the
''' level as a loss.
''' </summary>
Dim health As Double
''' <summary>
''' Rises 0.1 per frame while its explosion plays and is set back to 0 when the explosion ends.
''' </summary>
Dim explosioncounter1 As Double
Dim explosioncounter2 As Double
Dim explosioncounter3 As Double
Dim explosioncounter4 As Double
''' <summary>
''' Where that enemy last died; its explosion is drawn at this X and the matching explosionY.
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
''' The ship's vertical speed right after bouncing off that enemy; the knocked enemy moves at the
''' negative of it plus 0.1.
''' </summary>
Dim collisionvelocity1 As Double
Dim collisionvelocity2 As Double
Dim collisionvelocity3 As Double
Dim collisionvelocity4 As Double
''' <summary>
''' How long the song label has waited low on screen, in steps of 0.1 per frame; over 5 it is sent
''' back up.
''' </summary>
Dim songlabledowntime As Double
''' <summary>
''' How long the shield has been up, 0.1 per frame; over 2.1 it shuts down.
''' </summary>
Dim reflectortime As Double
''' <summary>
''' Recharge timer, 0.1 per frame while the shield is uncharged; over 8.1 the shield recharges.
''' </summary>
Dim reflectorcooldown As Double
''' <summary>
''' Kill streak: each enemy death adds 1, and any player shot or missile that leaves the left edge
''' without a hit sets it back to 0. It is shown as 1 + multiplier × 0.1.
''' </summary>
Dim multiplier As Double
''' <summary>
''' Each distanceMN is the straight-line distance from missile M to enemy N, recomputed every frame
''' for target choice.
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
''' Strength of the ship's vertical acceleration, 125 + 25 × speed.
''' </summary>
Dim shipspeed As Double
''' <summary>
''' Cap on the ship's vertical speed either way, 20 + 1.5 × speed.
''' </summary>
Dim shipmaxspeed As Double
''' <summary>
''' Age of that enemy's damage popup; over 2 the popup is hidden.
''' </summary>
Dim enemy1hitcounter As Double
Dim enemy2hitcounter As Double
Dim enemy3hitcounter As Double
Dim enemy4hitcounter As Double
''' <summary>
''' Health lost per enemy shot, 2 / (1 + 0.2 × armor).
''' </summary>
Dim enemydmg As Double
''' <summary>
''' Age of the player's damage popup; over 5 it is hidden.
''' </summary>
Dim playerhitcounter As Double
''' <summary>
''' Reload timer, 0.1 per frame while the clip is not loaded; at 5 the clip refills.
''' </summary>
Dim reloadcounter As Double
''' <summary>
''' The level's scene; both end-of-level branches remove it with one RemoveScene call.
''' </summary>
Dim levelScene As FlatRedBall.Scene
''' <summary>
''' Helper used to load the scene, sprites and texts by name, to give sprites collision rectangles,
''' and to read the keyboard.
''' </summary>
Dim tool As New tools
''' <summary>
''' Texts loaded by name. scoretext shows the score and multipliertext the multiplier; scoretext1
''' and multiplierX are never changed here and are only removed at the end.
''' </summary>
Dim scoretext As FlatRedBall.Graphics.Text
Dim scoretext1 As FlatRedBall.Graphics.Text
Dim multipliertext As FlatRedBall.Graphics.Text
Dim multiplierX As FlatRedBall.Graphics.Text
''' <summary>
''' Label naming the current track; it slides down when a track starts, waits, then slides back up.
''' </summary>
Dim playingsong As FlatRedBall.Graphics.Text
Dim addedscoretext As FlatRedBall.Graphics.Text
''' <summary>
''' Popups that rise from an enemy when it takes damage, showing playerdmg.
''' </summary>
Dim enemy1dmg As FlatRedBall.Graphics.Text
Dim enemy2dmg As FlatRedBall.Graphics.Text
Dim enemy3dmg As FlatRedBall.Graphics.Text
Dim enemy4dmg As FlatRedBall.Graphics.Text
''' <summary>
''' Popup showing the health lost when an enemy shot hits the ship.
''' </summary>
Dim playerdmgtxt As FlatRedBall.Graphics.Text
''' <summary>
''' Shows characterspeed, or 0 while the ship's speed is under 3 either way.
''' </summary>
Dim speeddisplaytxt As FlatRedBall.Graphics.Text
Dim speedtxt As FlatRedBall.Graphics.Text
''' <summary>
''' Sound effects, each played once per triggering event by Play(); nothing here stops them.
''' </summary>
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
Dim clipemty As Microsoft.Xna.Framework.Audio.SoundEffect
Dim reload As Microsoft.Xna.Framework.Audio.SoundEffect
Dim misslefired As Microsoft.Xna.Framework.Audio.SoundEffect
''' <summary>
''' The two tracks: songchoice 1 plays ofstarsandmadness and 2 plays choir, both on repeat.
''' </summary>
Dim choir As Microsoft.Xna.Framework.Media.Song
Dim ofstarsandmadness As Microsoft.Xna.Framework.Media.Song
''' <summary>
''' Has slots 0 to 60, but only 1 to 60 are filled and updated, each from the scene sprite named
''' smallstar followed by its number.
''' </summary>
Dim stars(60) as FlatRedBall.Sprite 'array holding stars
''' <summary>
''' The star loops declare their own loop variable s, so this field is not their counter.
''' </summary>
Dim s as integer
Dim ssSpeed as Integer = 2



    

#End Region
    
    ''' <summary>
    ''' Builds the level: loads the scene, loads each sprite and text by name through tool, loads
    ''' the sounds and songs, stops animation on sprites whose frame is set by hand, gives moving
    ''' objects random speeds, and sets the starting rule values. CustomActivity reads every field
    ''' set here without checking for Nothing.
    ''' </summary>
    Private Sub CustomInitialize()
        ' Loaded with ContentManagerName and kept in levelScene so the level's end can remove it
        ' in one call.
        levelScene = tool.loadScene("Content\\levels\\levelsix.scnx", ContentManagerName)
        ' currentship 1 or 11 decides which of the two ship sprites the player steers and which
        ' becomes extraship. Any other value leaves Character Nothing, and the first frame of
        ' CustomActivity reads Character.X.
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
        ' Each sprite used in a CollideAgainst check is passed to tool.mapCollisionRectangle right
        ' after loading; decorative sprites such as stars, badges and bars are not.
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
        ' The enemy explosions get no collision rectangle, because CustomActivity only places and
        ' animates them; the missile explosions below get one, since their overlap with an enemy
        ' deals damage.
        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01")
        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")
        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")
        enemyexplosion4 = tool.loadSprite("enemyshipexplosion4")
        missleexplosion1 = tool.loadSprite("Missleexplosion1")
        tool.mapCollisionRectangle(missleexplosion1)
        missleexplosion2 = tool.loadSprite("Missleexplosion2")
        tool.mapCollisionRectangle(missleexplosion2)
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
        ' The timer clock is the scene sprite named bullet6; there is no bullet6 field, and the
        ' shot fields skip from bullet5 to bullet7.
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
        ' Each small star moves right at a fixed 5, unlike the numbered stars below, which get
        ' random speeds; CustomActivity wraps them from X above 23 to -23.
        For s As Integer = 1 To 60
            stars(s) = tool.loadSprite("smallstar" & s)
            stars(s).XVelocity = 5
        Next
        ' The sound effects use the Load overload without a content manager name, while the two
        ' songs below pass ContentManagerName.
        lazer = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//lazer")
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
        ' Each of the twelve texts loaded here is removed by name in both end-of-level branches.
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
        ' Animation is off so these hold a frame: the three bars get CurrentFrameIndex set by hand
        ' every frame, and each explosion is switched on only when it is triggered.
        enemyexplosion1.Animate = False
        enemyexplosion2.Animate = False
        enemyexplosion3.Animate = False
        enemyexplosion4.Animate = False
        missleexplosion1.Animate = False
        missleexplosion2.Animate = False
        reflectorbar.Animate = False
        ammobar.Animate = False
        healthbar.Animate = False
        ' Random.Next(5, 11) excludes its upper bound, giving whole speeds from 5 to 10.
        enemy1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy4.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        galaxy1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        galaxy2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star3.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star4.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star5.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star6.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star7.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star8.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star9.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star10.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star11.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star12.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star13.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star14.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        star15.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        ' Moving at 5, the timer crosses 10 and is reset about every two seconds, which sets the
        ' rhythm of enemy fire.
        timer.XVelocity = 5
        ' Starting rules: health 10 matches the top healthbar frame, multiplier 0 is shown as 1,
        ' the shield starts charged and the clip full. Score, songcount and killcount live in
        ' globalVariables and are reset here for this run.
        health = 10
        globalVariables.score = 0
        multiplier = 0
        reflectortrue = TRUE
        cliploaded = True
        clip = 5
        globalVariables.songcount = 1
        globalVariables.killcount = 0
        enemy1health = 7
        enemy2health = 7
        enemy3health = 7
        enemy4health = 7
    End Sub

    ''' <summary>
    ''' Runs once per frame and applies every rule in a fixed order: small star wrap and badges,
    ''' music, ship movement, shield, shooting and reload, missiles, shots against enemies and ship,
    ''' bumps and crashes, damage popups, deaths and score, shot cancelling, explosions, health bar,
    ''' numbered star wrap, enemy fire, and last the win and loss checks. Timers add 0.1 per call,
    ''' so their limits count frames rather than seconds: a limit of 5 takes about 50 frames. Many
    ''' steps act on flags set by earlier steps in the same frame.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)
        ' Small stars wrap from just past the right edge to -23; their speed never changes, so
        ' they cycle without end.
        For s As Integer = 1 To 60
            If stars(s).X > 23 Then
                stars(s).X = -23
            End If
        Next
        ' With damage 0 each hit deals 1. The same value labels every enemy damage popup,
        ' including damage from crashes.
        playerdmg = globalVariables.damage + 1
        ' Badge tiers are the same for armor, damage and speed: 1 to 2, 3 to 5, 6 to 8, 9 to 11,
        ' and 12 to 16. For a value from 1 to 16 exactly one badge of the set follows the ship,
        ' e.g. armor 7 shows armor3 and parks the other four at X 50; 0, or 17 and above, shows
        ' none. Parking only sets X, so a parked badge keeps its last Y.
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
        ' Unlike the badges, the launcher is never parked: with rockets False it stays where it
        ' was. Missile firing depends on the separate globalVariables.rocketson.
        If globalVariables.rockets = TRUE Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If
        ' Assigning YVelocity to the Integer rounds it, so 12.6 is shown as 13; speeds under 3
        ' either way are then shown as 0 instead, so a drift of 2.4 does not read as 2.
        characterspeed = Character.YVelocity
        speeddisplaytxt.DisplayText = characterspeed
        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If

        'song adder
        If globalVariables.songplaying = False Then
            ' A draw of 0 picks no track and leaves songplaying False, so another draw follows on
            ' the next frame. Each draw also resets the game clock, so the song-length check below
            ' measures from the start of the chosen track.
            songchoice = FlatRedBall.FlatRedBallServices.Random.Next(0, 3)
            FlatRedBall.TimeManager.CurrentTime = 0
            songstart = TRUE
        End If
        ' songlength has to match the track: with IsRepeating on, the length check below is what
        ' ends a track here and leads to a new draw.
        If songchoice = 1 And globalVariables.songplaying = FALSE Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(ofstarsandmadness)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - privevio - Simple"
            globalVariables.songlength = 190
        End If
        If songchoice = 2 And globalVariables.songplaying = FALSE Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(choir)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - privevio - Simple"
            globalVariables.songlength = 270
        End If
        ' songstart is set on every drawing frame, including draws of 0, so the label starts its
        ' downward slide again each time.
        If songstart = TRUE Then
            playingsong.YVelocity = -2
            songstart = FALSE
        End If
        ' Below Y 15 the label stops and waits. songlabledowntime grows 0.1 per frame, so after a
        ' little over 50 frames the next check sends it up at 2, and it stops above Y 24.
        If playingsong.Y < 15 Then
            songlabledowntime = songlabledowntime + .1
            playingsong.YVelocity = 0
        End If
        If songlabledowntime > 5 Then
            playingsong.YVelocity = 2
            songlabledowntime = 0
        End If
        If playingsong.Y > 24 Then
            playingsong.YVelocity = 0
        End If

        ' The limit is songlength, and songcount grows by one each time it is passed. The
        ' 190-second track trips this check after 190 seconds.
        If FlatRedBall.TimeManager.CurrentTime > globalVariables.songlength Then
            globalVariables.songplaying = False
            globalVariables.songcount = globalVariables.songcount + 1
        End If

        ' The multiplier shown is 1 + multiplier × 0.1, so a streak of 3 reads as 1.3; the same
        ' formula is repeated wherever the multiplier changes.
        scoretext.DisplayText = globalVariables.score
        multipliertext.DisplayText = (multiplier * 0.1) + 1
        ' Upgrades scale movement: speed 0 gives acceleration 125 and a cap of 20, speed 4 gives
        ' 225 and 26, and speed 10 gives 375 and 35.
        shipspeed = 125 + (globalVariables.speed * 25)
        shipmaxspeed = globalVariables.speed * 1.5 + 20

        'if the up key is pressed move up
        If tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Up) Then
            ' Up wins when both keys are held, because Down is only tested in the ElseIf.
            Character.YAcceleration = shipspeed
            'if the down key is pressed move down
        ElseIf tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Down) Then
            Character.YAcceleration = -shipspeed
        End If

        'slow down the ship when the down key is not pressed
        If tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Down) = False And Character.YVelocity < -1.9 Then
            ' Braking: when the key for a direction is not held and the ship still moves that way
            ' faster than 1.9, acceleration is set against the motion. YAcceleration is never set
            ' back to 0 in this method.
            Character.YAcceleration = shipspeed
        End If
        'slow down the ship when the up key is not pressed
        If tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Up) = False And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed
        End If

        'stop the ship from moving
        If Character.YVelocity < 2 And Character.YVelocity > -2 And tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Up) = FALSE Then
            Character.YVelocity = 0
        End If
        If Character.YVelocity > -2 And Character.YVelocity < 2 And tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Down) = FALSE Then
            Character.YVelocity = 0
        End If

        'limit the characters speed
        If Character.YVelocity > shipmaxspeed Then
            ' With speed 4 the cap is 26, so a ship moving at 30 is cut to 26 and one at -30 to
            ' -26.
            Character.YVelocity = shipmaxspeed
        End If
        If Character.YVelocity < -shipmaxspeed Then
            Character.YVelocity = -shipmaxspeed
        End If

        'power the reflector if the A key is pushed
        If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.A) And reflectorpower = FALSE And reflectortrue = TRUE Then
            ' Deploying needs a charged shield and none already up. reflectortrue stays set while
            ' the shield is up, so pressing A again mid-use is blocked only by reflectorpower.
            poweron.Play()
            reflectorpower = TRUE
        End If

        If reflectortrue = TRUE Then
            ' A charged shield shows a full bar; while the shield is up, the bar steps below take
            ' over once reflectortime passes 0.1.
            reflectorbar.CurrentFrameIndex = 20
        End If
        'turn the reflector on it turned on.
        If reflectorpower = TRUE Then
            ' Shield time grows 0.1 per frame, and the shield tracks the ship 2 units to its left,
            ' the side enemy fire comes from.
            reflectortime = reflectortime + 0.1
            reflector.X = Character.X - 2
            reflector.Y = Character.Y
        End If

        'turn the deflector off if its not being used.
        If reflectortime > 2.1 Then
            ' Shutdown comes after about 21 frames of use: the shield is parked off screen, the
            ' bar empties, and clearing reflectortrue starts the cooldown.
            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = FALSE
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = FALSE
        End If

        'cooldown timer for the reflector
        If reflectortrue = FALSE Then
            ' The cooldown counts only while the shield is uncharged.
            reflectorcooldown = reflectorcooldown + .1
        End If
        If reflectorcooldown > 8.1 Then
            ' About 81 frames after shutdown the shield recharges with a sound, and the full-bar
            ' step above shows frame 20 from the next frame on.
            turnon.Play()
            reflectortrue = TRUE
            reflectorcooldown = 0
        End If

        'power bar countdown (reflector energy)
        If reflectortime > 0.1 Then
            ' The thresholds rise, so the last true test wins and each 0.1 of use drops one frame:
            ' reflectortime 1.05 passes the test at 1 but not at 1.1, leaving frame 11. Putting
            ' these tests in another order would change the frame shown.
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

        'wrap the ship up and down
        If Character.Y > 20 Then
            ' The ship wraps over an uneven range: leaving above 20 brings it back at -9, and
            ' going below -9 brings it back at 20.
            Character.Y = -9
        ElseIf Character.Y < -9 Then
            Character.Y = 20
        End If

        'wrap the enemies back around
        If enemy1.X > 22 Then
            ' An enemy that crosses the right edge returns to X -25 and keeps its health, its Y
            ' and any knock state.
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

        'shoot lasors
        'checks if the S is pressed and if the bullet is not in use and shoot it
        If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet1.X > 8 And cliploaded = True Then
            ' Shots fire in the order bullet1 to bullet5, at most one per press, using the first
            ' free one. A fired shot starts at X 6, under the free threshold of 8, so it cannot be
            ' fired again until it is parked at 58 after a hit or after leaving the left edge.
            ' Example: with bullet1 and bullet2 in flight, the next press fires bullet3.
            lazer.Play()
            bullet1.X = Character.X - 2
            bullet1.Y = Character.Y
            bullet1.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
            'shoot bullet 2
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet2.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet2.X = Character.X - 2
            bullet2.Y = Character.Y
            bullet2.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
            'shoot bullet 3 
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet3.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet3.X = Character.X - 2
            bullet3.Y = Character.Y
            bullet3.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
            'shoot bullet 4
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet4.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet4.X = Character.X - 2
            bullet4.Y = Character.Y
            bullet4.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
            'shoot bullet 5
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet5.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet5.X = Character.X - 2
            bullet5.Y = Character.Y
            bullet5.XVelocity = -100
            bulletcount = bulletcount + 1
            clip = clip - 1
        End If

        'reload sequence
        If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.R) Then
            ' R throws away the rest of the clip and starts the same reload as running dry;
            ' because reloadcounter is still 0, the empty click also plays on this frame.
            reload.Play()
            cliploaded = FALSE
            clip = 0
        End If

        'if clip is 0 turn off the ability to shoot
        If clip = 0 Then
            cliploaded = FALSE
        End If

        'if in the cilp is out make a noise
        If reloadcounter = 0 And cliploaded = FALSE Then
            ' The click plays only on the first empty frame, because the next step lifts
            ' reloadcounter above 0.
            clipemty.Play()
        End If
        If cliploaded = FALSE Then
            reloadcounter = reloadcounter + 0.1
        End If

        'reload the clip
        If reloadcounter >= 5 Then
            ' About 50 frames after the clip empties, it refills to 5 and shooting is allowed
            ' again.
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0
        End If

        'draw the ammo indicator
        If clip = 5 Then
            ' The ammo bar uses frames 0 to 5, one per round left.
            ammobar.CurrentFrameIndex = 5
        ElseIf clip = 4 Then
            ammobar.CurrentFrameIndex = 4
        ElseIf clip = 3 Then
            ammobar.CurrentFrameIndex = 3
        ElseIf clip = 2 Then
            ammobar.CurrentFrameIndex = 2
        ElseIf clip = 1 Then
            ammobar.CurrentFrameIndex = 1
        ElseIf clip = 0 Then
            ammobar.CurrentFrameIndex = 0
        End If


        'missle control
        'mesure distance from each enemy
        distance11 = System.Math.Sqrt((missle1.X - enemy1.X) * (missle1.X - enemy1.X) + (missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y))
        distance12 = System.Math.Sqrt((missle1.X - enemy2.X) * (missle1.X - enemy2.X) + (missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y))
        distance13 = System.Math.Sqrt((missle1.X - enemy3.X) * (missle1.X - enemy3.X) + (missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y))
        distance14 = System.Math.Sqrt((missle1.X - enemy4.X) * (missle1.X - enemy4.X) + (missle1.Y - enemy4.Y) * (missle1.Y - enemy4.Y))

        ' Distances are computed on every frame, even while rocketson is False or the missiles are
        ' parked at X 60, where they come out large.
        distance21 = System.Math.Sqrt((missle2.X - enemy1.X) * (missle2.X - enemy1.X) + (missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y))
        distance22 = System.Math.Sqrt((missle2.X - enemy2.X) * (missle2.X - enemy2.X) + (missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y))
        distance23 = System.Math.Sqrt((missle2.X - enemy3.X) * (missle2.X - enemy3.X) + (missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y))
        distance24 = System.Math.Sqrt((missle2.X - enemy4.X) * (missle2.X - enemy4.X) + (missle2.Y - enemy4.Y) * (missle2.Y - enemy4.Y))

        ' Launch, target picking, steering, missile impacts and blast damage all sit inside this
        ' check, so none of them run while rocketson is False.
        If globalVariables.rocketson = TRUE Then
            ' Both missiles launch together, and only when both are parked above X 11: one a unit
            ' above the ship and one a unit below. They start from the zero speed they were parked
            ' with and accelerate left at 20; steering adds only vertical speed.
            If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.D) And missle1.X > 11 And missle2.X > 11 Then
                misslefired.Play()
                missle1.X = Character.X - 1
                missle1.Y = Character.Y + 1
                missle2.X = Character.X - 1
                missle2.Y = Character.Y - 1
                missle1.XAcceleration = -20
                missle2.XAcceleration = -20
                misslecheck = TRUE
                seekingtarget1 = TRUE
                seekingtarget2 = TRUE
            End If


            ' A missile takes a target only when one distance is strictly greater than the other
            ' three and that enemy is left of X 4. On a tie, or with no enemy that qualifies, it
            ' stays unassigned and tries again next frame. Clearing seekingtarget1 makes the choice
            ' once per launch and blocks the later checks in the same frame.
            If distance11 > distance12 And distance11 > distance13 And distance11 > distance14 And enemy1.X < 4 And misslecheck = TRUE And seekingtarget1 = TRUE Then
                target1 = 1
                seekingtarget1 = FALSE
            End If
            If distance12 > distance11 And distance12 > distance13 And distance12 > distance14 And enemy2.X < 4 And misslecheck = TRUE And seekingtarget1 = TRUE Then
                target1 = 2
                seekingtarget1 = FALSE
            End If
            If distance13 > distance11 And distance13 > distance12 And distance13 > distance14 And enemy3.X < 4 And misslecheck = TRUE And seekingtarget1 = TRUE Then
                target1 = 3
                seekingtarget1 = FALSE
            End If
            If distance14 > distance11 And distance14 > distance12 And distance14 > distance13 And enemy4.X < 4 And misslecheck = TRUE And seekingtarget1 = TRUE Then
                target1 = 4
                seekingtarget1 = FALSE
            End If

            ' Missile 2 picks with its own distances and the same rule as missile 1, the farthest
            ' enemy, independently of missile 1, so both may choose the same enemy; the next check
            ' separates them.
            If distance21 > distance22 And distance21 > distance23 And distance21 > distance24 And enemy1.X < 4 And misslecheck = TRUE And seekingtarget2 = TRUE Then
                target2 = 1
                seekingtarget2 = FALSE
            End If
            If distance22 > distance21 And distance22 > distance23 And distance22 > distance24 And enemy2.X < 4 And misslecheck = TRUE And seekingtarget2 = TRUE Then
                target2 = 2
                seekingtarget2 = FALSE
            End If
            If distance23 > distance21 And distance23 > distance22 And distance23 > distance24 And enemy3.X < 4 And misslecheck = TRUE And seekingtarget2 = TRUE Then
                target2 = 3
                seekingtarget2 = FALSE
            End If
            If distance24 > distance21 And distance24 > distance22 And distance24 > distance23 And enemy4.X < 4 And misslecheck = TRUE And seekingtarget2 = TRUE Then
                target2 = 4
                seekingtarget2 = FALSE
            End If

            ' When both missiles chose the same enemy, missile 1 moves on to the next number: both
            ' on 2 leaves missile 1 chasing enemy 3.
            If target1 = target2 Then
                target1 = target1 + 1
            End If

            ' Steering is vertical only: YVelocity is set to 8 toward the target's Y, and left as
            ' it was when the Ys are equal or the target is 0.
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

            'missle collisions & explosion
            If missle1.CollideAgainst(enemy1) Then
                ' A missile that touches any enemy sets off its blast at the contact point and is
                ' parked with all motion cleared. No damage is dealt here; the blast checks
                ' further down deal it. Clearing misslecheck stops target picking for both
                ' missiles.
                missleexplosion1.Animate = TRUE
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = FALSE
            End If

            If missle1.CollideAgainst(enemy2) Then
                missleexplosion1.Animate = TRUE
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = FALSE
            End If
            If missle1.CollideAgainst(enemy3) Then
                missleexplosion1.Animate = TRUE
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = FALSE
            End If
            If missle1.CollideAgainst(enemy4) Then
                missleexplosion1.Animate = TRUE
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = FALSE
            End If

            If missle2.CollideAgainst(enemy1) Then
                missleexplosion2.Animate = TRUE
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = FALSE
            End If
            If missle2.CollideAgainst(enemy2) Then
                missleexplosion2.Animate = TRUE
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = FALSE
            End If
            If missle2.CollideAgainst(enemy3) Then
                missleexplosion2.Animate = TRUE
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = FALSE
            End If
            If missle2.CollideAgainst(enemy4) Then
                missleexplosion2.Animate = TRUE
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = FALSE
            End If

            ' A blast is parked and rewound once it reaches frame 6 or later; until then it stays
            ' where it was set off.
            If missleexplosion1.CurrentFrameIndex > 5 Then
                missleexplosion1.X = 50
                missleexplosion1.CurrentFrameIndex = 0
                missleexplosion1.Animate = FALSE
            End If

            If missleexplosion2.CurrentFrameIndex > 5 Then
                missleexplosion2.X = 50
                missleexplosion2.CurrentFrameIndex = 0
                missleexplosion2.Animate = FALSE
            End If

            ' A missile that reaches X -22 without hitting resets the kill multiplier, the same as
            ' a missed shot.
            If missle1.X < -22 Then
                multiplier = 0
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = FALSE
            End If

            If missle2.X < -22 Then
                multiplier = 0
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = FALSE
            End If

            ' Blast damage is applied on every frame of overlap, so one blast can take playerdmg
            ' several times from one enemy, or from several enemies at once.
            If missleexplosion1.CollideAgainst(enemy1) Then
                enemy1health = enemy1health - playerdmg
                enemyhit1 = TRUE
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            If missleexplosion1.CollideAgainst(enemy2) Then
                enemy2health = enemy2health - playerdmg
                enemyhit2 = TRUE
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy3) Then
                enemy3health = enemy3health - playerdmg
                enemyhit3 = TRUE
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            If missleexplosion1.CollideAgainst(enemy4) Then
                enemy4health = enemy4health - playerdmg
                enemyhit4 = TRUE
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy1) Then
                enemy1health = enemy1health - playerdmg
                enemyhit1 = TRUE
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
            If missleexplosion2.CollideAgainst(enemy2) Then
                enemy2health = enemy2health - playerdmg
                enemyhit2 = TRUE
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy3) Then
                enemy3health = enemy3health - playerdmg
                enemyhit3 = TRUE
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
            If missleexplosion2.CollideAgainst(enemy4) Then
                enemy4health = enemy4health - playerdmg
                enemyhit4 = TRUE
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
        End If
        ' A player shot that passes X -23 has missed: the multiplier drops to 0, and the shot is
        ' parked at 58 with no speed, which makes it free again.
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
        ' Each shot is tested against the four enemies in turn. The first hit parks it at 58 at
        ' once, so later tests in the same frame see it at its parked spot, and it normally
        ' damages only one enemy per frame.
        If bullet1.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        ' Enemy shots hurt enemies too, with the player's damage, including shots the shield has
        ' sent back. These leave bulletcount unchanged, as it counts only the player's shots.
        If bullet7.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If bullet7.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If bullet7.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If bullet7.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If bullet8.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If bullet8.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If bullet8.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If bullet8.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If bullet9.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If bullet9.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If bullet9.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If bullet9.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If bullet10.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If bullet10.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If bullet10.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If bullet10.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        ' Armor softens enemy shots: armor 0 gives 2, armor 5 gives 1, and armor 10 gives about
        ' 0.67, so with armor 0 five hits use up the starting health of 10.
        enemydmg = 2 / ((globalVariables.armor * .2) + 1)
        ' On a hit the ship loses enemydmg, the popup shows it rounded to one decimal and starts
        ' rising at the ship, and the shot moves to X 50, where its enemy may fire it again.
        If bullet7.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)

            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = TRUE
            bullet7.X = 50
        End If
        If bullet8.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)

            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = TRUE
            bullet8.X = 50
        End If
        If bullet9.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)

            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = TRUE
            bullet9.X = 50
        End If
        If bullet10.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)

            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = TRUE
            bullet10.X = 50
        End If
        ' The player's popup stays up for about 50 frames and is then parked.
        If playerhitcheck = TRUE Then
            playerhitcounter = playerhitcounter + .1
        End If
        If playerhitcounter > 5 Then
            playerhitcheck = FALSE
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0
        End If
        'collision with enemy 1
        If Character.CollideAgainst(enemy1) Then
            ' Bumping an enemy reverses the ship's vertical speed and adds 1, or 2 for enemy3 and
            ' enemy4: moving up at 10 becomes -9 after enemy1 or -8 after enemy3. The result is
            ' saved so the enemy can be knocked the opposite way.
            Character.YVelocity = -Character.YVelocity + 1
            collisionvelocity1 = Character.YVelocity
            Collisionenemy1 = TRUE
        End If

        'collision with enemy 2
        If Character.CollideAgainst(enemy2) Then
            Character.YVelocity = -Character.YVelocity + 1
            collisionvelocity2 = Character.YVelocity
            Collisionenemy2 = TRUE
        End If

        'collision with enemy 3
        If Character.CollideAgainst(enemy3) Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity3 = Character.YVelocity
            Collisionenemy3 = TRUE
        End If

        'collision with enemy 4
        If Character.CollideAgainst(enemy4) Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity4 = Character.YVelocity
            collisionenemy4 = TRUE
        End If

        ' A knocked enemy moves vertically opposite to the ship's bounce, so a saved -9 gives
        ' +9.1; it also loses 0.1 of forward speed each frame and spins, until it reaches the wall
        ' band or hits another enemy.
        If Collisionenemy1 = TRUE Then
            enemy1.YVelocity = -collisionvelocity1 + 0.1
            enemy1.XVelocity = enemy1.XVelocity - 0.1
            enemy1.RotationZVelocity = 10
        End If

        If Collisionenemy2 = TRUE Then
            enemy2.YVelocity = -collisionvelocity2 + 0.1
            enemy2.XVelocity = enemy2.XVelocity - 0.1
            enemy2.RotationZVelocity = 10
        End If

        If Collisionenemy3 = TRUE Then
            enemy3.YVelocity = -collisionvelocity3 + 0.1
            enemy3.XVelocity = enemy3.XVelocity - 0.1
            enemy3.RotationZVelocity = 10
        End If

        If collisionenemy4 = TRUE Then
            enemy4.YVelocity = -collisionvelocity4 + 0.1
            enemy4.XVelocity = enemy4.XVelocity - 0.1
            enemy4.RotationZVelocity = 10
        End If

        'collision with the wall
        'countdown
        If enemy1.Y > 11 Or enemy1.Y < -11 Then
            ' Beyond Y 11 either way counts as a crash: the enemy loses playerdmg, its knock ends
            ' and its explosion is triggered. The reset below stops its vertical motion, and it
            ' takes this damage on every frame it remains beyond 11.
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            Collisionenemy1 = FALSE
            enemyexplosioncheck1 = TRUE
        End If

        If enemy2.Y > 11 Or enemy2.Y < -11 Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            Collisionenemy2 = FALSE
            enemyexplosioncheck2 = TRUE
        End If

        If enemy3.Y > 11 Or enemy3.Y < -11 Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            Collisionenemy3 = FALSE
            enemyexplosioncheck3 = TRUE
        End If

        If enemy4.Y > 11 Or enemy4.Y < -11 Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            collisionenemy4 = FALSE
            enemyexplosioncheck4 = TRUE
        End If

        ' An enemy that is not being knocked gets a new speed from 5 to 10 on every frame, so its
        ' pace jitters around 7.5; spin and vertical speed are cleared and its rotation is set
        ' back to the fixed value.
        If Collisionenemy1 = FALSE Then
            enemy1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy1.RotationZVelocity = 0
            enemy1.YVelocity = 0
            enemy1.RotationZ = 4.713185
        End If

        If Collisionenemy2 = FALSE Then
            enemy2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy2.RotationZVelocity = 0
            enemy2.YVelocity = 0
            enemy2.RotationZ = 4.713185
        End If

        If Collisionenemy3 = FALSE Then
            enemy3.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy3.RotationZVelocity = 0
            enemy3.YVelocity = 0
            enemy3.RotationZ = 4.713185
        End If

        If collisionenemy4 = FALSE Then
            enemy4.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy4.RotationZVelocity = 0
            enemy4.YVelocity = 0
            enemy4.RotationZ = 4.713185
        End If


        'collision between character and enemy
        If Character.CollideAgainst(enemy1) And enemy1.X < 8 And Character.Y > enemy1.Y Then
            ' While overlapping an enemy that is left of X 8, the ship is pushed 1 unit away
            ' vertically: up if it is above the enemy, down if below, and not at all when the Ys
            ' are equal.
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

        'enemy collisions
        If enemy1.CollideAgainst(enemy2) Then
            ' Each enemy in an overlapping pair is damaged by its own check, so enemy1 touching
            ' enemy2 costs both of them playerdmg on every frame they overlap. Only the enemy1 and
            ' enemy2 pair plays the death sound here.
            Death.Play()
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            Collisionenemy1 = FALSE
            enemyexplosioncheck1 = TRUE
        End If
        If enemy1.CollideAgainst(enemy3) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            Collisionenemy1 = FALSE
            enemyexplosioncheck1 = TRUE
        End If
        If enemy1.CollideAgainst(enemy4) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = TRUE
            Collisionenemy1 = FALSE
            enemyexplosioncheck1 = TRUE
        End If
        If enemy2.CollideAgainst(enemy1) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            Collisionenemy2 = FALSE
            enemyexplosioncheck2 = TRUE
        End If
        If enemy2.CollideAgainst(enemy3) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            Collisionenemy2 = FALSE
            enemyexplosioncheck2 = TRUE
        End If
        If enemy2.CollideAgainst(enemy4) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = TRUE
            Collisionenemy2 = FALSE
            enemyexplosioncheck2 = TRUE
        End If
        If enemy3.CollideAgainst(enemy1) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            Collisionenemy3 = FALSE
            enemyexplosioncheck3 = TRUE
        End If
        If enemy3.CollideAgainst(enemy2) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            Collisionenemy3 = FALSE
            enemyexplosioncheck3 = TRUE
        End If
        If enemy3.CollideAgainst(enemy4) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = TRUE
            Collisionenemy3 = FALSE
            enemyexplosioncheck3 = TRUE
        End If

        If enemy4.CollideAgainst(enemy1) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            collisionenemy4 = FALSE
            enemyexplosioncheck4 = TRUE
        End If
        If enemy4.CollideAgainst(enemy2) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            collisionenemy4 = FALSE
            enemyexplosioncheck4 = TRUE
        End If
        If enemy4.CollideAgainst(enemy3) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = TRUE
            collisionenemy4 = FALSE
            enemyexplosioncheck4 = TRUE
        End If

        'enemy bullets bounce off the reflector
        If bullet7.CollideAgainst(reflector) Then
            ' A shot that touches the shield is moved 2 units to its left and its speed flipped,
            ' 20 becoming -20, so it travels back toward the enemies and can hit them with the
            ' player's damage.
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
        ' Turns a hit signal into a popup over the enemy that rises at 3, then clears the signal.
        ' A later hit moves the popup back to the enemy without resetting its timer.
        If enemyhit1 = TRUE Then
            enemy1dmg.X = enemy1.X
            enemy1dmg.Y = enemy1.Y
            enemy1dmg.DisplayText = playerdmg
            enemy1dmg.YVelocity = 3
            enemyhit1 = FALSE
            enemy1counterstr = TRUE
        End If
        If enemyhit2 = TRUE Then
            enemy2dmg.X = enemy2.X
            enemy2dmg.Y = enemy2.Y
            enemy2dmg.DisplayText = playerdmg
            enemy2dmg.YVelocity = 3
            enemyhit2 = FALSE
            enemy2counterstr = TRUE
        End If
        If enemyhit3 = TRUE Then
            enemy3dmg.X = enemy3.X
            enemy3dmg.Y = enemy3.Y
            enemy3dmg.DisplayText = playerdmg
            enemy3dmg.YVelocity = 3
            enemyhit3 = FALSE
            enemy3counterstr = TRUE
        End If
        If enemyhit4 = TRUE Then
            enemy4dmg.X = enemy4.X
            enemy4dmg.Y = enemy4.Y
            enemy4dmg.DisplayText = playerdmg
            enemy4dmg.YVelocity = 3
            enemyhit4 = FALSE
            enemy4counterstr = TRUE
        End If

        If enemy1counterstr = TRUE Then
            enemy1hitcounter = enemy1hitcounter + 0.1
        End If

        If enemy2counterstr = TRUE Then
            enemy2hitcounter = enemy2hitcounter + 0.1
        End If

        If enemy3counterstr = TRUE Then
            enemy3hitcounter = enemy3hitcounter + 0.1
        End If

        If enemy4counterstr = TRUE Then
            enemy4hitcounter = enemy4hitcounter + 0.1
        End If

        ' About 20 frames after the popup first showed, it is parked at X 50 and its timer
        ' cleared.
        If enemy1hitcounter > 2 Then
            enemy1dmg.X = 50
            enemy1dmg.YVelocity = 0
            enemy1hitcounter = 0
            enemy1counterstr = FALSE
        End If

        If enemy2hitcounter > 2 Then
            enemy2dmg.X = 50
            enemy2dmg.YVelocity = 0
            enemy2hitcounter = 0
            enemy2counterstr = FALSE
        End If

        If enemy3hitcounter > 2 Then
            enemy3dmg.X = 50
            enemy3dmg.YVelocity = 0
            enemy3hitcounter = 0
            enemy3counterstr = FALSE
        End If

        If enemy4hitcounter > 2 Then
            enemy4dmg.X = 50
            enemy4dmg.YVelocity = 0
            enemy4hitcounter = 0
            enemy4counterstr = FALSE
        End If

        ' A dead enemy is recycled: health back to 7, its position saved for the explosion, and a
        ' respawn at X -25. The multiplier rises before the points are worked out, so the first
        ' kill after a reset already scores with multiplier 1.
        If enemy1health <= 0 Then
            enemy1health = 7
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = TRUE
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            ' addedscore is an Integer, so the result is rounded, with a half going to the even
            ' number: multiplier 1 to 4 gives 1.1 to 1.4 and earns 1 point, multiplier 5 gives 1.5
            ' and earns 2, and 6 to 14 also earn 2.
            addedscore = 1 + (1 * (multiplier * 0.1))

            globalVariables.score = globalVariables.score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck1 = TRUE
            enemy1.X = -25
            ' Random.Next(-7, 11) gives whole Y values from -7 to 10.
            enemy1.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy2health <= 0 Then
            enemy2health = 7
            Death.Play()
            explosionX2 = enemy2.X
            explosionY2 = enemy2.Y
            enemy2.Animate = TRUE
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))

            globalVariables.score = globalVariables.score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck2 = TRUE
            enemy2.X = -25
            enemy2.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy3health <= 0 Then
            enemy3health = 7
            Death.Play()
            explosionX3 = enemy3.X
            explosionY3 = enemy3.Y
            enemy3.Animate = TRUE
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))

            globalVariables.score = globalVariables.score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck3 = TRUE
            enemy3.X = -25
            enemy3.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy4health <= 0 Then
            enemy4health = 7
            Death.Play()
            explosionX4 = enemy4.X
            explosionY4 = enemy4.Y
            enemy4.Animate = TRUE
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))

            globalVariables.score = globalVariables.score + addedscore

            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck4 = TRUE
            enemy4.X = -25
            enemy4.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        ' A player shot that meets an enemy shot takes the enemy shot out of play, parking it at X
        ' 50 where it is free to fire again, and keeps flying.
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


        ' While its flag is set, each explosion is pinned to the spot saved at that enemy's last
        ' death and kept animating.
        If enemyexplosioncheck1 = TRUE Then
            enemyexplosion1.X = explosionX1
            enemyexplosion1.Y = explosionY1
            enemyexplosion1.Animate = TRUE
        End If
        If enemyexplosioncheck2 = TRUE Then
            enemyexplosion2.X = explosionX2
            enemyexplosion2.Y = explosionY2
            enemyexplosion2.Animate = TRUE
        End If
        If enemyexplosioncheck3 = TRUE Then
            enemyexplosion3.X = explosionX3
            enemyexplosion3.Y = explosionY3
            enemyexplosion3.Animate = TRUE
        End If
        If enemyexplosioncheck4 = TRUE Then
            enemyexplosion4.X = explosionX4
            enemyexplosion4.Y = explosionY4
            enemyexplosion4.Animate = TRUE
        End If

        If enemyexplosioncheck1 = TRUE Then
            explosioncounter1 = explosioncounter1 + 0.1
        End If
        If enemyexplosioncheck2 = TRUE Then
            explosioncounter2 = explosioncounter2 + 0.1
        End If
        If enemyexplosioncheck3 = TRUE Then
            explosioncounter3 = explosioncounter3 + 0.1
        End If
        If enemyexplosioncheck4 = TRUE Then
            explosioncounter4 = explosioncounter4 + 0.1
        End If

        ' The animation, not the counter, ends an explosion: at frame 6 it is rewound, stopped and
        ' parked, and its flag cleared.
        If enemyexplosion1.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck1 = FALSE
            enemyexplosion1.CurrentFrameIndex = 0
            enemyexplosion1.X = 50
            explosioncounter1 = 0
            enemyexplosion1.Animate = FALSE
        End If
        If enemyexplosion2.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck2 = FALSE
            enemyexplosion2.CurrentFrameIndex = 0
            enemyexplosion2.X = 50
            explosioncounter2 = 0
            enemyexplosion2.Animate = FALSE
        End If
        If enemyexplosion3.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck3 = FALSE
            enemyexplosion3.CurrentFrameIndex = 0
            enemyexplosion3.X = 50
            explosioncounter3 = 0
            enemyexplosion3.Animate = FALSE
        End If
        If enemyexplosion4.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck4 = FALSE
            enemyexplosion4.CurrentFrameIndex = 0
            enemyexplosion4.X = 50
            explosioncounter4 = 0
            enemyexplosion4.Animate = FALSE
        End If

        'health bar management
        If health <= 10 Then
            ' The thresholds fall, so the last true test wins: health 6.4 passes the test at 7 but
            ' not at 6, giving frame 7. Health above 10 changes nothing, and 1 or less, including
            ' below 0, shows frame 1.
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


        'randomly placed stars
        If galaxy1.X > 22 Then
            ' Random.Next(-35, -25) gives -35 to -26, so each returning star or galaxy comes back
            ' after a different gap.
            galaxy1.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If galaxy2.X > 22 Then
            galaxy2.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star1.X > 22 Then
            star1.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star2.X > 22 Then
            star2.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star3.X > 22 Then
            star3.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star4.X > 22 Then
            star4.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star5.X > 22 Then
            star5.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star6.X > 22 Then
            star6.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star7.X > 22 Then
            star7.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star8.X > 22 Then
            star8.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star9.X > 22 Then
            star9.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star10.X > 22 Then
            star10.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star11.X > 22 Then
            star11.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star12.X > 22 Then
            star12.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star13.X > 22 Then
            star13.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star14.X > 22 Then
            star14.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If
        If star15.X > 22 Then
            star15.X = FlatRedBall.FlatRedBallServices.Random.Next(-35, -25)
        End If


        'enemy gun conrol
        firethreshold1 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold2 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold3 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold4 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)


        ' An enemy fires only while it is on the left side (X between -20 and 0) and its own shot
        ' is free. firethreshold1 to firethreshold4 are drawn again every frame from 5 to 9, because the upper bound
        ' of Random.Next is excluded, so fire starts at a random point in each timer cycle.
        If timer.X > firethreshold1 And bullet7.X > 20 And enemy1.X > -20 And enemy1.X < 0 Then
            ' The shot starts 2 units right of the enemy, ahead of it, and moves right at 20
            ' toward the ship's column. A shot heading right needs no reset: once past X 20 it
            ' counts as free and may be fired again.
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


        ' Shots sent back by the shield leave on the left; past -30 they are parked at X 30 with
        ' no speed, which is above 20 and so free again.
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

        ' Resetting at 10 gives a cycle of about two seconds; with a threshold of 7, for example,
        ' that enemy may fire while timer.X is between 7 and 10.
        If timer.X > 10 Then
            timer.X = 0
        End If

        ' Win: reaching 700 points ends the level and adds half the score to cash, so 700 adds
        ' 350. The level is raised to 7 without lowering a higher level already reached. The
        ' scene, every text and the sprites listed are then removed before moving to gameResults.
        If globalVariables.score >= 700 Then
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)
            If globalVariables.level <= 6 Then
                globalVariables.level = 7
            End If
            FlatRedBall.SpriteManager.RemoveScene(levelScene, True)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext1)
            FlatRedBall.Graphics.TextManager.RemoveText(multiplierX)
            FlatRedBall.Graphics.TextManager.RemoveText(multipliertext)
            FlatRedBall.Graphics.TextManager.RemoveText(playingsong)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy1dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy2dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy3dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy4dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(speeddisplaytxt)
            FlatRedBall.Graphics.TextManager.RemoveText(speedtxt)
            FlatRedBall.Graphics.TextManager.RemoveText(playerdmgtxt)
            FlatRedBall.SpriteManager.RemoveSprite(Character)
            FlatRedBall.SpriteManager.RemoveSprite(extraship)
            FlatRedBall.SpriteManager.RemoveSprite(missleexplosion1)
            FlatRedBall.SpriteManager.RemoveSprite(missleexplosion2)
            FlatRedBall.SpriteManager.RemoveSprite(enemy1)
            FlatRedBall.SpriteManager.RemoveSprite(enemy2)
            FlatRedBall.SpriteManager.RemoveSprite(enemy3)
            FlatRedBall.SpriteManager.RemoveSprite(enemy4)
            FlatRedBall.SpriteManager.RemoveSprite(bullet1)
            FlatRedBall.SpriteManager.RemoveSprite(bullet2)
            FlatRedBall.SpriteManager.RemoveSprite(bullet3)
            FlatRedBall.SpriteManager.RemoveSprite(bullet4)
            FlatRedBall.SpriteManager.RemoveSprite(bullet5)
            FlatRedBall.SpriteManager.RemoveSprite(bullet7)
            FlatRedBall.SpriteManager.RemoveSprite(bullet8)
            FlatRedBall.SpriteManager.RemoveSprite(bullet9)
            FlatRedBall.SpriteManager.RemoveSprite(bullet10)
            FlatRedBall.SpriteManager.RemoveSprite(missle1)
            FlatRedBall.SpriteManager.RemoveSprite(missle2)
            FlatRedBall.SpriteManager.RemoveSprite(timer)
            FlatRedBall.SpriteManager.RemoveSprite(ammobar)
            FlatRedBall.SpriteManager.RemoveSprite(healthbar)
            FlatRedBall.SpriteManager.RemoveSprite(star1)
            FlatRedBall.SpriteManager.RemoveSprite(star2)
            FlatRedBall.SpriteManager.RemoveSprite(star3)
            FlatRedBall.SpriteManager.RemoveSprite(star4)
            FlatRedBall.SpriteManager.RemoveSprite(star5)
            FlatRedBall.SpriteManager.RemoveSprite(star6)
            FlatRedBall.SpriteManager.RemoveSprite(star7)
            FlatRedBall.SpriteManager.RemoveSprite(star8)
            FlatRedBall.SpriteManager.RemoveSprite(star9)
            FlatRedBall.SpriteManager.RemoveSprite(star10)
            FlatRedBall.SpriteManager.RemoveSprite(star11)
            FlatRedBall.SpriteManager.RemoveSprite(star12)
            FlatRedBall.SpriteManager.RemoveSprite(star13)
            FlatRedBall.SpriteManager.RemoveSprite(star14)
            FlatRedBall.SpriteManager.RemoveSprite(star15)
            FlatRedBall.SpriteManager.RemoveSprite(galaxy1)
            FlatRedBall.SpriteManager.RemoveSprite(galaxy2)
            FlatRedBall.SpriteManager.RemoveSprite(armor1)
            FlatRedBall.SpriteManager.RemoveSprite(armor2)
            FlatRedBall.SpriteManager.RemoveSprite(armor3)
            FlatRedBall.SpriteManager.RemoveSprite(armor4)
            FlatRedBall.SpriteManager.RemoveSprite(armor5)
            FlatRedBall.SpriteManager.RemoveSprite(damage1)
            FlatRedBall.SpriteManager.RemoveSprite(damage2)
            FlatRedBall.SpriteManager.RemoveSprite(damage3)
            FlatRedBall.SpriteManager.RemoveSprite(damage4)
            FlatRedBall.SpriteManager.RemoveSprite(damage5)
            FlatRedBall.SpriteManager.RemoveSprite(speed1)
            FlatRedBall.SpriteManager.RemoveSprite(speed2)
            FlatRedBall.SpriteManager.RemoveSprite(speed3)
            FlatRedBall.SpriteManager.RemoveSprite(speed4)
            FlatRedBall.SpriteManager.RemoveSprite(speed5)
            MoveToScreen(GetType(gameResults).FullName)
        End If


        ' Loss: health at 0 or below plays the fail sound, still pays half the score into cash,
        ' and removes the same objects as the win branch, but leaves globalVariables.level as it
        ' was. Unlike the win check, this one also requires IsActivityFinished to be False.
        If health <= 0 And Not IsActivityFinished Then
            levelfail.Play()
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)
            FlatRedBall.SpriteManager.RemoveScene(levelScene, True)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext1)
            FlatRedBall.Graphics.TextManager.RemoveText(multiplierX)
            FlatRedBall.Graphics.TextManager.RemoveText(multipliertext)
            FlatRedBall.Graphics.TextManager.RemoveText(playingsong)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy1dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy2dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy3dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy4dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(speeddisplaytxt)
            FlatRedBall.Graphics.TextManager.RemoveText(speedtxt)
            FlatRedBall.Graphics.TextManager.RemoveText(playerdmgtxt)
            FlatRedBall.SpriteManager.RemoveSprite(Character)
            FlatRedBall.SpriteManager.RemoveSprite(extraship)
            FlatRedBall.SpriteManager.RemoveSprite(missleexplosion1)
            FlatRedBall.SpriteManager.RemoveSprite(missleexplosion2)
            FlatRedBall.SpriteManager.RemoveSprite(enemy1)
            FlatRedBall.SpriteManager.RemoveSprite(enemy2)
            FlatRedBall.SpriteManager.RemoveSprite(enemy3)
            FlatRedBall.SpriteManager.RemoveSprite(enemy4)
            FlatRedBall.SpriteManager.RemoveSprite(bullet1)
            FlatRedBall.SpriteManager.RemoveSprite(bullet2)
            FlatRedBall.SpriteManager.RemoveSprite(bullet3)
            FlatRedBall.SpriteManager.RemoveSprite(bullet4)
            FlatRedBall.SpriteManager.RemoveSprite(bullet5)
            FlatRedBall.SpriteManager.RemoveSprite(bullet7)
            FlatRedBall.SpriteManager.RemoveSprite(bullet8)
            FlatRedBall.SpriteManager.RemoveSprite(bullet9)
            FlatRedBall.SpriteManager.RemoveSprite(bullet10)
            FlatRedBall.SpriteManager.RemoveSprite(missle1)
            FlatRedBall.SpriteManager.RemoveSprite(missle2)
            FlatRedBall.SpriteManager.RemoveSprite(timer)
            FlatRedBall.SpriteManager.RemoveSprite(ammobar)
            FlatRedBall.SpriteManager.RemoveSprite(healthbar)
            FlatRedBall.SpriteManager.RemoveSprite(star1)
            FlatRedBall.SpriteManager.RemoveSprite(star2)
            FlatRedBall.SpriteManager.RemoveSprite(star3)
            FlatRedBall.SpriteManager.RemoveSprite(star4)
            FlatRedBall.SpriteManager.RemoveSprite(star5)
            FlatRedBall.SpriteManager.RemoveSprite(star6)
            FlatRedBall.SpriteManager.RemoveSprite(star7)
            FlatRedBall.SpriteManager.RemoveSprite(star8)
            FlatRedBall.SpriteManager.RemoveSprite(star9)
            FlatRedBall.SpriteManager.RemoveSprite(star10)
            FlatRedBall.SpriteManager.RemoveSprite(star11)
            FlatRedBall.SpriteManager.RemoveSprite(star12)
            FlatRedBall.SpriteManager.RemoveSprite(star13)
            FlatRedBall.SpriteManager.RemoveSprite(star14)
            FlatRedBall.SpriteManager.RemoveSprite(star15)
            FlatRedBall.SpriteManager.RemoveSprite(galaxy1)
            FlatRedBall.SpriteManager.RemoveSprite(galaxy2)
            FlatRedBall.SpriteManager.RemoveSprite(armor1)
            FlatRedBall.SpriteManager.RemoveSprite(armor2)
            FlatRedBall.SpriteManager.RemoveSprite(armor3)
            FlatRedBall.SpriteManager.RemoveSprite(armor4)
            FlatRedBall.SpriteManager.RemoveSprite(armor5)
            FlatRedBall.SpriteManager.RemoveSprite(damage1)
            FlatRedBall.SpriteManager.RemoveSprite(damage2)
            FlatRedBall.SpriteManager.RemoveSprite(damage3)
            FlatRedBall.SpriteManager.RemoveSprite(damage4)
            FlatRedBall.SpriteManager.RemoveSprite(damage5)
            FlatRedBall.SpriteManager.RemoveSprite(speed1)
            FlatRedBall.SpriteManager.RemoveSprite(speed2)
            FlatRedBall.SpriteManager.RemoveSprite(speed3)
            FlatRedBall.SpriteManager.RemoveSprite(speed4)
            FlatRedBall.SpriteManager.RemoveSprite(speed5)
            MoveToScreen(GetType(gameResults).FullName)
        End If

    End Sub

    ''' <summary>
    ''' Destroy calls this after the base teardown; it has no body.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub

    ''' <summary>
    ''' LoadStaticContent calls this last, after its content manager check; it has no body.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub


End Class
