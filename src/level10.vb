' Runs one level of a side-scrolling space shooter as a FlatRedBall screen. Enemies drift toward
' positive X at the player's ship, which moves only up and down and fires lasers and homing
' missiles toward negative X. Initialize loads static content and then, through AddToManagers,
' CustomInitialize loads every sprite, text and sound and sets the starting values. The engine
' then calls Activity each frame, which runs CustomActivity until the screen's activity is
' finished. CustomActivity reads input, advances call-counted timers, reuses pooled sprites by
' parking them at a far X when idle, resolves collisions, and updates score, health and the HUD,
' reading and writing shared values in globalVariables. A score of 1500, or health at or below 0,
' removes the level's texts and sprites and moves to the gameResults screen.
Imports FlatRedBall
Imports FlatRedBall.Math
Imports FlatRedBall.AI.Pathfinding
Imports FlatRedBall.Graphics
Imports FlatRedBall.Input
Imports FlatRedBall.Audio
Imports Microsoft.Xna.Framework.Audio
Imports Microsoft.Xna.Framework.Input
Imports Microsoft.Xna.Framework.Media


Public Class level10
    Inherits FlatRedBall.Screens.Screen
#Region "Variables"
    ''' <summary>
    ''' The player's ship. CustomInitialize pins its X at 8 and nothing below changes X, so it moves
    ''' only vertically. The upgrade overlays, rocket launcher, reflector, player bullets, missiles
    ''' and the floating player damage text are all positioned from its X and Y on each call.
    ''' </summary>
    Dim Character As Sprite
    ''' <summary>
    ''' The ship image not chosen as Character. Which of the two sprites plays which role depends on
    ''' globalVariables.currentship; this one is only loaded, and it is removed when the level ends.
    ''' </summary>
    Dim extraship As Sprite
    ''' <summary>
    ''' Shield sprite. While reflectorpower is on it sits just ahead of the ship at Character.X − 2,
    ''' and it is parked at (50, 60) when it switches off. Enemy bullets that touch it have their X
    ''' velocity reversed.
    ''' </summary>
    Dim reflector As Sprite
    ''' <summary>
    ''' bullet1 to bullet5 form the player's pool and bullet7 to bullet11 the enemies' pool, one per
    ''' enemy in order, so bullet7 serves enemy1 and bullet11 serves enemy5. Whether a bullet is
    ''' free is read from its X alone. A player bullet is free while its X is above 8 and is parked
    ''' at 58. An enemy bullet is free while its X is above 20 and is parked at 50 or 30.
    ''' </summary>
    Dim bullet1 As Sprite
    Dim bullet2 As Sprite
    Dim bullet3 As Sprite
    Dim bullet4 As Sprite
    Dim bullet5 As Sprite
    Dim bullet7 As Sprite
    Dim bullet8 As Sprite
    Dim bullet9 As Sprite
    Dim bullet10 As Sprite
    Dim bullet11 As Sprite
    ''' <summary>
    ''' Homing missiles, fired as a pair. A missile at rest is parked at X 60 with zero velocity and
    ''' acceleration. A launch requires both to have X above 11, so neither can be relaunched until
    ''' both are back in the park.
    ''' </summary>
    Dim missle1 As Sprite
    Dim missle2 As Sprite
    ''' <summary>
    ''' Enemy ships fly toward positive X at a random 5 to 10 units per second and wrap from X above
    ''' 22 back to −25. Each has its own health field, knockback flag, damage text, explosion sprite
    ''' and bullet.
    ''' </summary>
    Dim enemy1 As Sprite
    Dim enemy2 As Sprite
    Dim enemy3 As Sprite
    Dim enemy4 As Sprite
    Dim enemy5 As Sprite
    ''' <summary>
    ''' One explosion per enemy. They start with animation off and are shown at the stored
    ''' explosionX/Y coordinates only while the matching enemyexplosioncheck flag is set. After
    ''' reaching frame 6 they are rewound to frame 0 and parked at X 50.
    ''' </summary>
    Dim enemyexplosion1 As Sprite
    Dim enemyexplosion2 As Sprite
    Dim enemyexplosion3 As Sprite
    Dim enemyexplosion4 As Sprite
    Dim enemyexplosion5 As Sprite
    ''' <summary>
    ''' Missile blast sprites. Unlike the enemy explosions they get collision rectangles, because
    ''' the blast itself deals damage on every call it overlaps an enemy, until it passes frame 5
    ''' and is parked at X 50.
    ''' </summary>
    Dim missleexplosion1 As Sprite
    Dim missleexplosion2 As Sprite
    ''' <summary>
    ''' Scrolling background pieces. Each moves right at its own random speed and, on passing X 22,
    ''' jumps back to a random X between −35 and −26, which staggers when they reappear.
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
    ''' Sprite whose X is read as a clock. CustomInitialize gives it 5 units per second;
    ''' CustomActivity resets it to 0 once past 10 and compares it with the per-call fire
    ''' thresholds.
    ''' </summary>
    Dim timer As Sprite
    ''' <summary>
    ''' Health gauge driven by CurrentFrameIndex rather than by animation: frames 1 to 10 track the
    ''' player's health, rounded up to a whole number.
    ''' </summary>
    Dim healthbar As Sprite
    ''' <summary>
    ''' Upgrade overlays, five tiers each for armor, damage and speed. On every call the one tier
    ''' that matches the current upgrade level is placed on the ship and the others are moved out to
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
    ''' Gauges set directly by frame index: reflectorbar runs from frame 0, empty, to 20, full;
    ''' ammobar shows frames 0 to 5, one per round left in the clip.
    ''' </summary>
    Dim reflectorbar As Sprite
    Dim ammobar As Sprite
    Dim uibg As Sprite
    ''' <summary>
    ''' Overlay that follows the ship while globalVariables.rockets is True; no branch moves it away
    ''' when that flag is False.
    ''' </summary>
    Dim rocketlauncher As Sprite

    'Text
    Dim scoretext As Text
    ''' <summary>
    ''' scoretext and multipliertext are rewritten by CustomActivity. scoretext1 and multiplierX are
    ''' only fetched here and later removed, so they keep whatever text they were loaded with.
    ''' </summary>
    Dim scoretext1 As Text
    Dim multipliertext As Text
    Dim multiplierX As Text
    ''' <summary>
    ''' Song title label. It slides down when a song is picked, waits, then slides back up; its Y
    ''' position and songlabledowntime drive the sequence.
    ''' </summary>
    Dim playingsong As Text
    Dim addedscoretext As Text
    ''' <summary>
    ''' Floating damage numbers, one per enemy. Each is placed on its enemy when that enemy takes
    ''' damage, rises at 3 units per second, and is moved to X 50 after about 20 calls.
    ''' </summary>
    Dim enemy1dmg As Text
    Dim enemy2dmg As Text
    Dim enemy3dmg As Text
    Dim enemy4dmg As Text
    Dim enemy5dmg As Text
    ''' <summary>
    ''' Shows the rounded damage of the last enemy shot that hit the ship. It rises at 2 units per
    ''' second and is moved to X 50 after about 50 calls.
    ''' </summary>
    Dim playerdmgtxt As Text
    ''' <summary>
    ''' Shows the ship's vertical speed as a whole number, forced to 0 inside a ±3 dead zone;
    ''' speedtxt beside it is only fetched and removed.
    ''' </summary>
    Dim speeddisplaytxt As Text
    Dim speedtxt As Text
    'Music
    Dim lazer As SoundEffect
    ''' <summary>
    ''' Sound effects started with Play on game events. Several can start in the same call; pressing
    ''' R, for example, plays reload and then clipemty in one call.
    ''' </summary>
    Dim enemylazer As SoundEffect
    Dim Death As SoundEffect
    Dim Death2 As SoundEffect
    Dim Death3 As SoundEffect
    Dim playerhit As SoundEffect
    Dim levelfail As SoundEffect
    Dim turnon As SoundEffect
    Dim turnoff As SoundEffect
    Dim poweron As SoundEffect
    Dim reflect As SoundEffect
    Dim clipemty As SoundEffect
    Dim reload As SoundEffect
    Dim misslefired As SoundEffect
    ''' <summary>
    ''' Background tracks. The one picked at random is played on a loop through MediaPlayer until
    ''' its listed length has elapsed.
    ''' </summary>
    Dim choir As Microsoft.Xna.Framework.Media.Song
    Dim ofstarsandmadness As Microsoft.Xna.Framework.Media.Song

    'Variables
    Dim firethreshold1 As Integer
    ''' <summary>
    ''' Enemy fire thresholds, redrawn on every call from 5 to 9. An enemy may fire once timer.X
    ''' exceeds its threshold, so once timer.X passes 9 in a cycle every threshold is exceeded.
    ''' </summary>
    Dim firethreshold2 As Integer
    Dim firethreshold3 As Integer
    Dim firethreshold4 As Integer
    Dim firethreshold5 As Integer
    ''' <summary>
    ''' Points from the latest kill. Being an Integer, it takes the fractional 1 + 0.1 × multiplier
    ''' rounded on assignment.
    ''' </summary>
    Dim addedscore As Integer

    ''' <summary>
    ''' Enemy hit points. They start at 20, lose playerdmg per hit from any source, and are reset to
    ''' 20 when they reach 0 or less.
    ''' </summary>
    Dim enemy1health As Integer
    Dim enemy2health As Integer
    Dim enemy3health As Integer
    Dim enemy4health As Integer
    Dim enemy5health As Integer
    ''' <summary>
    ''' Damage the player deals per hit, recomputed on every call as globalVariables.damage + 1.
    ''' With damage 4 it is 5, so an enemy at 20 health takes 4 hits.
    ''' </summary>
    Dim playerdmg As Integer

    ''' <summary>
    ''' Holds 0, 1 or 2 from Random.Next(0, 3). Values 1 and 2 select a track; 0 selects none.
    ''' </summary>
    Dim songchoice As Integer
    ''' <summary>
    ''' Incremented on each player shot and decremented when a player bullet hits an enemy or leaves
    ''' past X −23.
    ''' </summary>
    Dim bulletcount As Integer
    ''' <summary>
    ''' Integer copy of Character.YVelocity, used only for the speed display, so the fractional part
    ''' is rounded away.
    ''' </summary>
    Dim characterspeed As Integer
    ''' <summary>
    ''' Rounds left, from 0 to 5. A shot takes one. Reaching 0, by firing or by pressing R, clears
    ''' cliploaded and starts the reload timer.
    ''' </summary>
    Dim clip As Integer

    ''' <summary>
    ''' One-shot flag. It is set when a new song is picked and consumed in the same call to start
    ''' the title label sliding down.
    ''' </summary>
    Dim songstart As Boolean
    ''' <summary>
    ''' True while the shield is active and following the ship. Pressing A sets it, and it is
    ''' cleared when reflectortime passes 2.1.
    ''' </summary>
    Dim reflectorpower As Boolean
    ''' <summary>
    ''' Readiness flag: True when the shield may be switched on. It is cleared at switch-off and set
    ''' again once reflectorcooldown passes 8.1.
    ''' </summary>
    Dim reflectortrue As Boolean
    ''' <summary>
    ''' Per-enemy knockback state. It is set when the ship rams that enemy, and while True the enemy
    ''' is pushed vertically, slowed and spun on each call. It is cleared when the enemy leaves the
    ''' Y ±11 band or touches another enemy.
    ''' </summary>
    Dim Collisionenemy1 As Boolean
    Dim Collisionenemy2 As Boolean
    Dim Collisionenemy3 As Boolean
    Dim collisionenemy4 As Boolean
    Dim collisionenemy5 As Boolean
    Dim misslecheck As Boolean
    ''' <summary>
    ''' Per-missile search flags. Each is set at launch and cleared once that missile's
    ''' farthest-enemy test succeeds; after that its target stays fixed until the missile resets.
    ''' </summary>
    Dim seekingtarget1 As Boolean
    Dim seekingtarget2 As Boolean
    ''' <summary>
    ''' Enemy number a missile steers toward: 1 to 5, or 0 for none. A missile reset sets it back to
    ''' 0.
    ''' </summary>
    Dim target1 As Integer
    Dim target2 As Integer
    Dim misslecountcheck1 As Boolean
    Dim misslecountcheck2 As Boolean
    ''' <summary>
    ''' One-shot flags. Each is set wherever its enemy takes damage and consumed later in the same
    ''' call to launch that enemy's damage number.
    ''' </summary>
    Dim enemyhit1 As Boolean
    Dim enemyhit2 As Boolean
    Dim enemyhit3 As Boolean
    Dim enemyhit4 As Boolean
    Dim enemyhit5 As Boolean
    ''' <summary>
    ''' True while that enemy's damage number is on screen; it keeps the matching hit counter
    ''' running.
    ''' </summary>
    Dim enemy1counterstr As Boolean
    Dim enemy2counterstr As Boolean
    Dim enemy3counterstr As Boolean
    Dim enemy4counterstr As Boolean
    Dim enemy5counterstr As Boolean
    ''' <summary>
    ''' True while the player damage text is on screen; it keeps playerhitcounter running.
    ''' </summary>
    Dim playerhitcheck As Boolean
    ''' <summary>
    ''' True when shots may be fired. It is cleared when clip reaches 0 and set again once the
    ''' reload counter reaches 5.
    ''' </summary>
    Dim cliploaded As Boolean

    'Timers
    Dim health As Double 'Player Health
    ''' <summary>
    ''' Counted up by 0.1 per call while an explosion shows and zeroed when it ends. The end itself
    ''' is decided by the sprite's frame index, not by these counters.
    ''' </summary>
    Dim explosioncounter1 As Double 'Enemy explosion Counters
    Dim explosioncounter2 As Double
    Dim explosioncounter3 As Double
    Dim explosioncounter4 As Double
    Dim explosioncounter5 As Double
    Dim enemyexplosioncheck1 As Boolean
    Dim enemyexplosioncheck2 As Boolean
    Dim enemyexplosioncheck3 As Boolean
    Dim enemyexplosioncheck4 As Boolean
    Dim enemyexplosioncheck5 As Boolean
    ''' <summary>
    ''' Captured from the enemy's position at the moment its health reaches 0, before the enemy is
    ''' sent back to X −25, so the blast appears where it died.
    ''' </summary>
    Dim explosionX1 As Double 'explosion cords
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
    ''' The ship's vertical velocity just after bouncing off that enemy. The enemy is pushed at
    ''' roughly the opposite of it for as long as its knockback flag stays set.
    ''' </summary>
    Dim collisionvelocity1 As Double 'velocity of the collision
    Dim collisionvelocity2 As Double
    Dim collisionvelocity3 As Double
    Dim collisionvelocity4 As Double
    Dim collisionvelocity5 As Double
    ''' <summary>
    ''' Counts up by 0.1 per call while the song label sits below Y 15; past 5 the label starts back
    ''' up.
    ''' </summary>
    Dim songlabledowntime As Double
    ''' <summary>
    ''' Rises by 0.1 per call while the shield is active. Above 2.1 the shield shuts off, and the
    ''' same value selects the reflector bar frame.
    ''' </summary>
    Dim reflectortime As Double  'Length of time the reflectors are on
    Dim reflectorcooldown As Double 'time until reflectors can be used agian
    ''' <summary>
    ''' Kill streak count. Each kill adds 1, and the displayed factor is 1 + 0.1 × multiplier. Any
    ''' player bullet or missile leaving past the left edge sets it back to 0.
    ''' </summary>
    Dim multiplier As Double 'score multiplier
    ''' <summary>
    ''' Recomputed on every call, even with missiles parked at X 60. These distances are used only
    ''' to pick each missile's farthest enemy.
    ''' </summary>
    Dim distance11 As Double 'Distance between misle1 and enemy1
    Dim distance12 As Double
    Dim distance13 As Double
    Dim distance14 As Double
    Dim distance15 As Double
    Dim distance21 As Double
    Dim distance22 As Double
    Dim distance23 As Double
    Dim distance24 As Double
    Dim distance25 As Double 'Distance between misle2 and enemy5
    Dim missleexplosioncount1 As Double 'Missle Explostion counter
    Dim missleexplosioncount2 As Double
    ''' <summary>
    ''' Vertical acceleration and speed cap for the ship, both recomputed on every call from
    ''' globalVariables.speed.
    ''' </summary>
    Dim shipspeed As Double
    Dim shipmaxspeed As Double
    ''' <summary>
    ''' Per-enemy timers for how long each damage number stays up.
    ''' </summary>
    Dim enemy1hitcounter As Double
    Dim enemy2hitcounter As Double
    Dim enemy3hitcounter As Double
    Dim enemy4hitcounter As Double
    Dim enemy5hitcounter As Double
    ''' <summary>
    ''' Damage an enemy shot does to the ship, 5 / (1 + 0.2 × armor), recomputed on every call.
    ''' </summary>
    Dim enemydmg As Double
    Dim playerhitcounter As Double
    ''' <summary>
    ''' Counts up by 0.1 per call while the clip is unloaded; at 5 the clip refills.
    ''' </summary>
    Dim reloadcounter As Double

    'generic setup crap
    Dim levelScene As Scene
    ''' <summary>
    ''' Helper object that this screen uses to load the scene, sprites and texts, to map collision
    ''' rectangles, and to read keys.
    ''' </summary>
    Dim tool As New tools
    ''' <summary>
    ''' Declared with upper bound 60, so it has 61 slots. The loops use indices 1 to 60 and leave
    ''' slot 0 unset.
    ''' </summary>
    Dim stars(60) As Sprite 'random stars in the back ground
    Dim s As Integer 'random star counter
    Dim ssSpeed As Integer = 2

    ''' <summary>
    ''' Shared by every instance of this screen. Once any load has used the global content manager,
    ''' LoadStaticContent rejects a later load with a non-global one.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False
#End Region

#Region "Initialize"

''' <summary>
''' Passes the screen name to the base Screen; all content loading waits for Initialize.
''' </summary>
Public Sub New()
    MyBase.New("level10")
End Sub
 
''' <summary>
''' Entry point from the screen system. It loads static content first, runs PostInitialize, and lets
''' the base class initialize. Only when shouldAddToManagers is True does it go on to AddToManagers,
''' which is where CustomInitialize builds the level. That step must therefore happen before the
''' first Activity call, because CustomActivity uses the sprites it loads.
''' </summary>
Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)

    LoadStaticContent(ContentManagerName)
    
    PostInitialize()
    Mybase.Initialize(shouldAddToManagers)
    
    If (shouldAddToManagers) Then
        AddToManagers()
    End If

End Sub
    
''' <summary>
''' Base registration runs first, then the empty bottom-up hook, then CustomInitialize, so the level
''' content is loaded after the base screen has registered.
''' </summary>
Public Overrides Sub AddToManagers()

    MyBase.AddToManagers()
    AddToManagersBottomUp()
    CustomInitialize()
    
End Sub

''' <summary>
''' Called once per frame by the screen system. The pause test has no work in either branch. Base
''' Activity runs first, and CustomActivity runs only while IsActivityFinished is False, so no more
''' game logic runs once a MoveToScreen call has ended the screen's activity.
''' </summary>
Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

    If (Not IsPaused) Then
        
    
    Else
     
    End If

    MyBase.Activity(firstTimeCalled)

    If (Not IsActivityFinished) Then
        CustomActivity(firstTimeCalled)
    End If


 End Sub

    ''' <summary>
    ''' Base destruction runs first, then the empty CustomDestroy hook. The level's own sprites and
    ''' texts are removed in CustomActivity's end-of-level branches rather than here.
    ''' </summary>
    Public Overrides Sub Destroy()

        MyBase.Destroy()

        CustomDestroy()


    End Sub

    ''' <summary>
    ''' Reads ShapeManager.SuppressAddingOnVisibilityTrue, sets it True, and restores the old value
    ''' straight away with nothing in between, so the setting is the same after the call as before.
    ''' </summary>
    Public Overridable Sub PostInitialize()
        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = true
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
    End Sub

    ''' <summary>
    ''' Overridable hook with an empty body; AddToManagers calls it before CustomInitialize.
    ''' </summary>
    Public Overridable Sub AddToManagersBottomUp()

        
    End Sub

    ''' <summary>
    ''' Overridable hook with an empty body in this class.
    ''' </summary>
    Public Overridable Sub ConvertToManuallyUpdated()

    End Sub

''' <summary>
''' Shared loader that Initialize runs before any instance content. Passing the global content
''' manager name records that in the shared flag, and the global name may be passed again. Any later
''' call with another name throws. When no exception is thrown, the loader ends by calling
''' CustomLoadStaticContent.
''' </summary>
Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)


If contentManagerName = FlatRedBallServices.GlobalContentManager Then
    HasBeenLoadedWithGlobalContentManager = true
ElseIf HasBeenLoadedWithGlobalContentManager Then
    Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
End If

     
     
    CustomLoadStaticContent(contentManagerName)
End Sub

    ''' <summary>
    ''' Marked obsolete in favour of GetFile; returns Nothing for every name.
    ''' </summary>
    <System.Obsolete("Use GetFile instead")>
    Public Shared Function GetStaticMember(ByVal memberName As String)

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing for any memberName; no file lookup is made.
    ''' </summary>
    Public Shared Function GetFile(ByVal memberName As String)

        Return Nothing
    End Function

    ''' <summary>
    ''' Instance counterpart that likewise returns Nothing for any name.
    ''' </summary>
    Private Function GetMember(ByVal memberName As String)

        Return Nothing
    End Function




''' <summary>
''' Builds the level once the screen is added to managers. It loads the scene, obtains every sprite
''' and text by name through tool, loads the sound effects and songs, sets random drift speeds and
''' resets per-level state. CustomActivity relies on every field set here being loaded.
''' </summary>
Private Sub CustomInitialize()
        ' Scene loaded under this screen's content manager. The same object is handed to
        ' SpriteManager.RemoveScene when the level ends.
        levelScene = tool.loadScene("Content\\levels\\levelten.scnx", ContentManagerName)

        ' Only the currentship values 1 and 11 are handled, and the two ship images swap roles
        ' between Character and extraship.
        If globalVariables.currentship = 1 Then 'chooses ship based on what ship you have
            Character = tool.loadSprite("ship11") 'create character image
            ' X 8 is the ship's fixed column. Player bullets spawn at X 6 and move left, and a
            ' player bullet counts as free only while its X is above 8, so a bullet just fired is
            ' not mistaken for a free one.
            Character.X = 8
            tool.mapCollisionRectangle(Character) 'map cord to character
            extraship = tool.loadSprite("ship111")
        ElseIf globalVariables.currentship = 11 Then
            Character = tool.loadSprite("ship111")
            Character.X = 8
            tool.mapCollisionRectangle(Character)
            extraship = tool.loadSprite("ship11")
        End If

        reflector = tool.loadSprite("sheild1") 'create reflector image
        tool.mapCollisionRectangle(reflector) 'create reflector ceckbox

        ' Each bullet gets a collision rectangle so the CollideAgainst checks in CustomActivity
        ' can test it against enemies, the ship, the reflector and other bullets.
        bullet1 = tool.loadSprite("bullet1") 'bullets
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

        missle1 = tool.loadSprite("Missle1")
        tool.mapCollisionRectangle(missle1)
        missle2 = tool.loadSprite("Missle2")
        tool.mapCollisionRectangle(missle2)

        enemy1 = tool.loadSprite("enemyship1") 'enemy images
        tool.mapCollisionRectangle(enemy1)
        enemy2 = tool.loadSprite("enemyship2")
        tool.mapCollisionRectangle(enemy2)
        enemy3 = tool.loadSprite("enemyship3")
        tool.mapCollisionRectangle(enemy3)
        enemy4 = tool.loadSprite("enemyship4")
        tool.mapCollisionRectangle(enemy4)
        enemy5 = tool.loadSprite("enemyship5")
        tool.mapCollisionRectangle(enemy5)

        ' The enemy explosions get no collision rectangle; unlike the missile blasts below, no
        ' collision test uses them.
        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01") 'explosion image
        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")
        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")
        enemyexplosion4 = tool.loadSprite("enemyshipexplosion4")
        enemyexplosion5 = tool.loadSprite("enemyshipexplosion5")

        missleexplosion1 = tool.loadSprite("Missleexplosion1") 'missleexplosion Image
        tool.mapCollisionRectangle(missleexplosion1)
        missleexplosion2 = tool.loadSprite("Missleexplosion2")
        tool.mapCollisionRectangle(missleexplosion2)

        healthbar = tool.loadSprite("healthbar2") 'creates health bar on the right
        reflectorbar = tool.loadSprite("Reflectorbar1")
        ammobar = tool.loadSprite("ammobar1")


        galaxy1 = tool.loadSprite("galaxy1")    'Background stars images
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
        timer = tool.loadSprite("bullet6")   'moving sprite used as the enemy fire timer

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

        ' Loads smallstar1 to smallstar60 into slots 1 to 60, all moving right at a fixed 5 units
        ' per second; CustomActivity wraps them from X above 23 back to −23.
        For s As Integer = 1 To 60 'random star in the background
            stars(s) = tool.loadSprite("smallstar" & s)
            stars(s).XVelocity = 5
        Next

        ' Sound effects are loaded through FlatRedBallServices.Load without a content manager
        ' name, while the two songs below pass ContentManagerName.
        lazer = FlatRedBallServices.Load(Of SoundEffect)("content//levels//lazer")
        enemylazer = FlatRedBallServices.Load(Of SoundEffect)("content//levels//enemylazer")
        Death = FlatRedBallServices.Load(Of SoundEffect)("content//levels//death")
        Death2 = FlatRedBallServices.Load(Of SoundEffect)("content//levels//death2")
        Death3 = FlatRedBallServices.Load(Of SoundEffect)("content//levels//death3")

        playerhit = FlatRedBallServices.Load(Of SoundEffect)("content//levels//playerhit")
        levelfail = FlatRedBallServices.Load(Of SoundEffect)("content//levels//levelfail")
        turnon = FlatRedBallServices.Load(Of SoundEffect)("content//levels//turnon")
        turnoff = FlatRedBallServices.Load(Of SoundEffect)("content//levels//turnoff")
        poweron = FlatRedBallServices.Load(Of SoundEffect)("content//levels//poweron")
        reflect = FlatRedBallServices.Load(Of SoundEffect)("content//levels//reflect")
        clipemty = FlatRedBallServices.Load(Of SoundEffect)("content//levels//clipemty")
        reload = FlatRedBallServices.Load(Of SoundEffect)("content//levels//reload")
        misslefired = FlatRedBallServices.Load(Of SoundEffect)("content//levels//misslefired")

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
        enemy5dmg = tool.loadText("enemy5dmg")
        playerdmgtxt = tool.loadText("playerdmg")
        speeddisplaytxt = tool.loadText("speeddisplaytxt")
        speedtxt = tool.loadText("speedtxt")

        ' Animation is off so each explosion holds its first frame until a kill or missile hit
        ' turns it on; CustomActivity turns it off again after the last frame.
        enemyexplosion1.Animate = False
        enemyexplosion2.Animate = False
        enemyexplosion3.Animate = False
        enemyexplosion4.Animate = False
        enemyexplosion5.Animate = False

        missleexplosion1.Animate = False
        missleexplosion2.Animate = False

        ' The bars serve as gauges whose frame index is set directly on each call, so automatic
        ' animation has to stay off to keep it from stepping the frames on its own.
        reflectorbar.Animate = False
        ammobar.Animate = False
        healthbar.Animate = False

        ' Random.Next(5, 11) excludes its upper bound, so each enemy starts at a whole speed from
        ' 5 to 10.
        enemy1.XVelocity = FlatRedBallServices.Random.Next(5, 11) 'makes the maximum velocities random and sets it
        enemy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy4.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy5.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        galaxy1.XVelocity = FlatRedBallServices.Random.Next(5, 11) 'Random Velocity of backgorund stars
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
        ' Fixed speed for the timer sprite. With the reset at X 10 in CustomActivity, the clock
        ' repeats about every two seconds.
        timer.XVelocity = 5

        ' Per-level starting state: full health of 10, a zeroed score and streak, the shield
        ' ready, a loaded clip of 5, and the song and kill counters reset in globalVariables.
        health = 10
        globalVariables.score = 0 'score is 0
        multiplier = 0 'multipler is 0
        reflectortrue = True 'be abel to reflect
        cliploaded = True
        clip = 5
        globalVariables.songcount = 1
        globalVariables.killcount = 0
        ' All enemies start at 20 hit points, the same value they are reset to after each kill.
        enemy1health = 20
        enemy2health = 20
        enemy3health = 20
        enemy4health = 20
        enemy5health = 20

    End Sub

    ''' <summary>
    ''' Per-frame game logic, called from Activity while the screen's activity is not finished. It
    ''' runs in a fixed order: background wrap, upgrade overlays, music, ship movement, shield,
    ''' bullets and ammo, missiles, collisions and damage, deaths and score, HUD gauges, enemy fire,
    ''' and finally the win and lose checks. Flags set earlier in a call, such as enemyhit, are
    ''' consumed later in the same call. Timers advance by a fixed 0.1 per call rather than by
    ''' elapsed time, so their lengths are counted in calls.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        ' Wraps the 60 small stars from the right edge back to the left.
        For s As Integer = 1 To 60
            If stars(s).X > 23 Then
                stars(s).X = -23
            End If
        Next

        playerdmg = globalVariables.damage + 1

        ' Armor tiers: 1–2 shows armor1, 3–5 armor2, 6–8 armor3, 9–11 armor4 and 12–16 armor5. The
        ' ranges don't overlap, so at most one overlay sits on the ship. Armor 7, for example,
        ' places armor3 and sends the others to X 50, while 0, or 17 and up, shows none.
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

        ' Damage tiers use the same ranges as armor.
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

        ' Speed tiers, again with the same ranges.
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
        If globalVariables.rockets = True Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If


        ' Assigning the velocity to an Integer rounds it, so a velocity of 7.6 displays as 8.
        characterspeed = Character.YVelocity
        speeddisplaytxt.DisplayText = characterspeed

        ' Dead zone: any velocity strictly between −3 and 3 is shown as 0.
        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If

        ' Random Song at the begining of the level the song runs for a certain length so if not played all the way it will continue and play the amount of time it didn't play from the last song
        If globalVariables.songplaying = False Then
            ' Random.Next(0, 3) returns 0, 1 or 2. A 0 starts no track, so songplaying stays False
            ' and the next call draws again and resets the clock again.
            songchoice = FlatRedBallServices.Random.Next(0, 3)
            ' Resets the engine's global time so the switch test below measures seconds since this
            ' pick.
            TimeManager.CurrentTime = 0
            songstart = True
        End If
        ' The songplaying test limits the start to the call on which a new pick was made; on later
        ' calls songplaying is True and the running track is left alone.
        If songchoice = 1 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            MediaPlayer.Play(ofstarsandmadness)
            MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - nightcomposer - Simple"
            ' Track lengths in seconds, compared with TimeManager.CurrentTime: 190 for this track
            ' and 270 for the other.
            globalVariables.songlength = 190
        End If
        If songchoice = 2 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            MediaPlayer.Play(choir)
            MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - nightcomposer - Simple"
            globalVariables.songlength = 270
        End If
        ' Starts the title label moving down at 2 units per second on the call a new song is
        ' picked.
        If songstart = True Then
            playingsong.YVelocity = -2
            songstart = False
        End If
        ' Below Y 15 the label stops and waits. The wait counter grows by 0.1 per call, so the
        ' pause lasts about 50 calls before it rises.
        If playingsong.Y < 15 Then
            songlabledowntime = songlabledowntime + 0.1
            playingsong.YVelocity = 0
        End If
        If songlabledowntime > 5 Then
            playingsong.YVelocity = 2
            songlabledowntime = 0
        End If
        ' Above Y 24 the label stops and stays parked until the next pick sends it down again.
        If playingsong.Y > 24 Then
            playingsong.YVelocity = 0
        End If

        ' The switch compares the time since the last pick against songlength, and songcount
        ' rises with every switch. Example: the 270-second track switches after 270 seconds.
        If TimeManager.CurrentTime > globalVariables.songlength Then
            ' Clearing songplaying hands control to the pick block above on the next call, which
            ' draws a new track and resets the clock.
            globalVariables.songplaying = False
            globalVariables.songcount = globalVariables.songcount + 1
        End If

        scoretext.DisplayText = globalVariables.score 'update onscreen score
        ' Streak factor shown as 1 + 0.1 × multiplier; a streak of 3 shows 1.3.
        multipliertext.DisplayText = multiplier * 0.1 + 1 'update onscreen score multiplier

        ' With globalVariables.speed at 4, acceleration is 125 + 4 × 25 = 225 and the cap is 4 ×
        ' 1.5 + 20 = 26; with 0 they are 125 and 20.
        shipspeed = 125 + globalVariables.speed * 25 'adds to total acceleration s later when he gets money he can get it faster
        shipmaxspeed = globalVariables.speed * 1.5 + 20 'same thing for max speed

        ' Up is tested first, so holding both keys accelerates upward. With neither key held the
        ' acceleration keeps its last value, and the braking tests below replace it while the ship
        ' is still moving.
        If tool.isKeyPressed(Keys.Up) Then 'up
            Character.YAcceleration = shipspeed
        ElseIf tool.isKeyPressed(Keys.Down) Then 'down
            Character.YAcceleration = -shipspeed
        End If

        ' Braking: moving down faster than 1.9 without Down held sets an upward acceleration of
        ' the same size, and the mirror test does the same for upward motion without Up.
        If tool.isKeyPressed(Keys.Down) = False And Character.YVelocity < -1.9 Then 'same thing as above stops character from constantly moving
            Character.YAcceleration = shipspeed
        End If
        If tool.isKeyPressed(Keys.Up) = False And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed
        End If

        ' Each of these two tests zeroes a speed strictly inside ±2 when its own key isn't held,
        ' so a slow ship keeps its speed only while both Up and Down are held.
        If Character.YVelocity < 2 And Character.YVelocity > -2 And tool.isKeyPressed(Keys.Up) = False Then
            Character.YVelocity = 0
        End If
        If Character.YVelocity > -2 And Character.YVelocity < 2 And tool.isKeyPressed(Keys.Down) = False Then
            Character.YVelocity = 0
        End If

        ' Clamps the speed to ±shipmaxspeed after all acceleration changes; with speed 4 the
        ' vertical speed is held to 26 here.
        If Character.YVelocity > shipmaxspeed Then 'sets max speed for ship
            Character.YVelocity = shipmaxspeed
        End If
        If Character.YVelocity < -shipmaxspeed Then
            Character.YVelocity = -shipmaxspeed
        End If

        ' Switching on needs a fresh A push, the shield not already on, and readiness.
        If tool.isKeyPushed(Keys.A) And reflectorpower = False And reflectortrue = True Then 'turns on reflector
            poweron.Play()
            reflectorpower = True
        End If

        ' While ready the bar shows frame 20, full. During activation reflectortrue is still True,
        ' so this line sets 20 and the countdown below then overrides it.
        If reflectortrue = True Then 'resets bar
            reflectorbar.CurrentFrameIndex = 20
        End If
        ' While the shield is active, its timer advances and the shield is kept 2 units in front
        ' of the ship.
        If reflectorpower = True Then
            reflectortime = reflectortime + 0.1
            reflector.X = Character.X - 2
            reflector.Y = Character.Y
        End If
        ' Shuts off after about 21 calls of activity. It parks the shield, empties the bar to
        ' frame 0 and clears readiness, which starts the cooldown. reflectortime returns to 0, so
        ' the bar cascade below leaves frame 0 in place.
        If reflectortime > 2.1 Then 'turns reflector off afetr certaian time

            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = False
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = False
        End If

        If reflectortrue = False Then 'if reflector is off increase time play so it cant be used again quick
            reflectorcooldown = reflectorcooldown + 0.1
        End If

        If reflectorcooldown > 8.1 Then 'when reflector can be used again and turns the reflector bar all the way up
            ' At 0.1 per call the cooldown lasts about 81 calls; on the next call the readiness
            ' test above restores the bar to frame 20.
            turnon.Play()
            reflectortrue = True
            reflectorcooldown = 0
        End If
        'Makes reflector bar go down as time goes on
        If reflectortime > 0.1 Then
            ' Each later test overwrites the earlier ones, so the final frame matches the highest
            ' threshold passed. A reflectortime of 0.55 ends on frame 16, and at 0 none of these
            ' tests fire and the frame is left alone.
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
        If reflectortime > 1.0 Then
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

        'wraps character position from top to bottom
        If Character.Y > 20 Then
            ' Vertical wrap: above 20 the ship reappears at −9, and below −9 at 20. The band from
            ' −9 to 20 is not centred on 0.
            Character.Y = -9
        ElseIf Character.Y < -9 Then
            Character.Y = 20
        End If

        'wraps enemies back to the left once they leave the screen
        If enemy1.X > 22 Then
            ' An enemy leaving past X 22 restarts at −25 and keeps its Y, health and knockback
            ' state.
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

        'fires the next free bullet from the character when s is pressed
        'lasers from front of gun
        If tool.isKeyPushed(Keys.S) And bullet1.X > 8 And cliploaded = True Then
            ' The ElseIf chain takes the first free bullet in order 1 to 5, so one push fires at
            ' most one shot. With all five in flight, or the clip unloaded, the push does nothing.
            lazer.Play()
            bullet1.X = Character.X - 2
            bullet1.Y = Character.Y
            bullet1.XVelocity = -100
            ' Each shot adds to bulletcount and takes one round; the fifth shot empties the clip,
            ' and the test below starts a reload.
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
        'reload
        If tool.isKeyPushed(Keys.R) Then
            ' R forces a reload at any clip level and throws away the rounds left. Setting clip to
            ' 0 makes the ammo bar show empty and starts the reload timer.
            reload.Play()
            cliploaded = False
            clip = 0
        End If

        If clip = 0 Then
            cliploaded = False
        End If

        ' clipemty plays only on the first unloaded call, while reloadcounter is still exactly 0;
        ' the next test moves the counter off 0.
        If reloadcounter = 0 And cliploaded = False Then
            clipemty.Play()
        End If

        If cliploaded = False Then
            reloadcounter = reloadcounter + 0.1
        End If

        ' After about 50 calls unloaded the clip refills to 5, and the counter returns to 0 for
        ' the next reload.
        If reloadcounter >= 5 Then
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0
        End If

        ' The ammo bar frame equals the clip count, from 0 to 5.
        If clip = 5 Then 'uses images to adjust the bar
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

        ' Euclidean distance √(dx² + dy²) from missile 1 to each enemy; a missile at (0, 0) and an
        ' enemy at (3, 4) give 5.
        distance11 = System.Math.Sqrt((missle1.X - enemy1.X) * (missle1.X - enemy1.X) + (missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y))
        distance12 = System.Math.Sqrt((missle1.X - enemy2.X) * (missle1.X - enemy2.X) + (missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y))
        distance13 = System.Math.Sqrt((missle1.X - enemy3.X) * (missle1.X - enemy3.X) + (missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y))
        distance14 = System.Math.Sqrt((missle1.X - enemy4.X) * (missle1.X - enemy4.X) + (missle1.Y - enemy4.Y) * (missle1.Y - enemy4.Y))
        distance15 = System.Math.Sqrt((missle1.X - enemy5.X) * (missle1.X - enemy5.X) + (missle1.Y - enemy5.Y) * (missle1.Y - enemy5.Y))

        distance21 = System.Math.Sqrt((missle2.X - enemy1.X) * (missle2.X - enemy1.X) + (missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y))
        distance22 = System.Math.Sqrt((missle2.X - enemy2.X) * (missle2.X - enemy2.X) + (missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y))
        distance23 = System.Math.Sqrt((missle2.X - enemy3.X) * (missle2.X - enemy3.X) + (missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y))
        distance24 = System.Math.Sqrt((missle2.X - enemy4.X) * (missle2.X - enemy4.X) + (missle2.Y - enemy4.Y) * (missle2.Y - enemy4.Y))
        distance25 = System.Math.Sqrt((missle2.X - enemy5.X) * (missle2.X - enemy5.X) + (missle2.Y - enemy5.Y) * (missle2.Y - enemy5.Y))

        ' All missile logic, including the damage the missile blasts deal, runs only while
        ' globalVariables.rocketson is True. That flag is separate from rockets, which controls
        ' only the launcher overlay.
        If globalVariables.rocketson = True Then
            ' D launches only when both missiles are parked with X above 11. They start one unit
            ' ahead of the ship, one a unit above its Y and one a unit below.
            If tool.isKeyPushed(Keys.D) And missle1.X > 11 And missle2.X > 11 Then 'moves missle to the characters lcoation when d is pressed
                misslefired.Play()
                missle1.X = Character.X - 1
                missle1.Y = Character.Y + 1

                missle2.X = Character.X - 1
                missle2.Y = Character.Y - 1

                ' Both accelerate leftward at 20 units per second², starting from rest because
                ' parking zeroes their velocity.
                missle1.XAcceleration = -20
                missle2.XAcceleration = -20

                misslecheck = True 'checks to see if missle has been fired so that the other missles wont home in on the same target
                seekingtarget1 = True
                seekingtarget2 = True

            End If
            ' A missile takes the enemy whose distance is strictly greater than all four others,
            ' that is, the farthest one, and only if that enemy is left of X 4. On a tie, or if
            ' the farthest enemy is at X 4 or beyond, nothing is chosen. seekingtarget1 then stays
            ' True and the test repeats next frame. misslecheck must also be True. Only a launch
            ' sets it, and any missile hit or exit clears it, which also ends the other missile's
            ' search.
            If distance11 > distance12 And distance11 > distance13 And distance11 > distance14 And distance11 > distance15 And enemy1.X < 4 And misslecheck = True And seekingtarget1 = True Then 'sets target for missle 1
                ' Example: with distances 3, 7, 12, 5 and 9 to enemies 1 to 5, enemy 3 is
                ' farthest. It becomes target1 if enemy3.X is below 4; if not, no enemy is chosen
                ' on this call.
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

            ' Missile 2 runs the same test on its own distances. The two missiles start only 2
            ' units apart vertically, so they can pick the same enemy, which the next step
            ' handles.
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

            ' Equal targets move target1 up by one: both 3 makes target1 4, and both 0 makes
            ' target1 1. A target1 of 6, from both being 5, matches none of the steering tests
            ' below.
            If target1 = target2 Then
                target1 = target1 + 1
            End If

            ' Steering is vertical only. On each call the missile's Y velocity is set to 8 toward
            ' its target's Y; at equal Y neither test applies and the last velocity stays.
            If target1 = 1 And missle1.Y > enemy1.Y Then 'moves misses on the same y access as the targets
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

            ' The same vertical steering for missile 2, driven by target2.
            If target2 = 1 And missle2.Y > enemy1.Y Then 'moves misses on the same y access as the targets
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

            ' A missile touching any enemy explodes. Its blast sprite starts animating at the
            ' missile's spot, the missile is parked at X 60 with its motion zeroed, its target is
            ' cleared and misslecheck drops. The test runs against all five enemies, so whichever
            ' one it touches triggers it, not only its target.
            If missle1.CollideAgainst(enemy1) Then 'resets and sets missle 1 properties if collision between missle 1 and a target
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

            If missle1.CollideAgainst(enemy2) Then 'resets and sets missle 1 properties if collision between missle 1 and a target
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

            If missle1.CollideAgainst(enemy3) Then 'resets and sets missle 1 properties if collision between missle 1 and a target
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

            If missle1.CollideAgainst(enemy4) Then 'resets and sets missle 1 properties if collision between missle 1 and a target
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

            If missle1.CollideAgainst(enemy5) Then 'resets and sets missle 1 properties if collision between missle 1 and a target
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

            ' Missile 2 uses its own blast sprite, so both blasts can be on screen together.
            If missle2.CollideAgainst(enemy1) Then 'resets and sets missle 2 properties if collision between missle 2 and a target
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

            If missle2.CollideAgainst(enemy2) Then 'resets and sets missle 2 properties if collision between missle 2 and a target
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

            If missle2.CollideAgainst(enemy3) Then 'resets and sets missle 2 properties if collision between missle 2 and a target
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

            If missle2.CollideAgainst(enemy4) Then 'resets and sets missle 2 properties if collision between missle 2 and a target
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

            If missle2.CollideAgainst(enemy5) Then 'resets and sets missle 2 properties if collision between missle 2 and a target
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

            ' After frame 5 the blast is parked and rewound, which ends the damage it deals
            ' through the collision tests below.
            If missleexplosion1.CurrentFrameIndex > 5 Then 'removes the missle explosion after it fades so it cant be used more then once
                missleexplosion1.X = 50
                missleexplosion1.CurrentFrameIndex = 0
                missleexplosion1.Animate = False
            End If

            If missleexplosion2.CurrentFrameIndex > 5 Then 'removes the missle explosion after it fades so it cant be used more then once
                missleexplosion2.X = 50
                missleexplosion2.CurrentFrameIndex = 0
                missleexplosion2.Animate = False
            End If

            ' A missile that flies past X −22 counts as a miss: the streak multiplier resets and
            ' the missile is parked.
            If missle1.X < -22 Then 'resets missle 1 if it goes of screen
                multiplier = 0
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = False
            End If

            If missle2.X < -22 Then 'resets missle 2 if it goes of screen
                multiplier = 0
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = False
            End If

            ' The blast deals playerdmg on every call it overlaps an enemy, not once per missile,
            ' so an enemy that stays in a blast for several calls takes several hits. Each hit
            ' also re-parks missile 1 and clears target1.
            If missleexplosion1.CollideAgainst(enemy1) Then 'removes damage from the enemy's health
                enemy1health = enemy1health - playerdmg
                enemyhit1 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            If missleexplosion1.CollideAgainst(enemy2) Then 'removes damage from the enemy's health
                enemy2health = enemy2health - playerdmg
                enemyhit2 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            If missleexplosion1.CollideAgainst(enemy3) Then 'removes damage from the enemy's health
                enemy3health = enemy3health - playerdmg
                enemyhit3 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            If missleexplosion1.CollideAgainst(enemy4) Then 'removes damage from the enemy's health
                enemy4health = enemy4health - playerdmg
                enemyhit4 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            If missleexplosion1.CollideAgainst(enemy5) Then 'removes damage from the enemy's health
                enemy5health = enemy5health - playerdmg
                enemyhit5 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If
            ' Missile 2's blast damages enemies the same way and resets missile 2 and target2.
            If missleexplosion2.CollideAgainst(enemy1) Then 'removes damage from the enemy's health
                enemy1health = enemy1health - playerdmg
                enemyhit1 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
            If missleexplosion2.CollideAgainst(enemy2) Then 'removes damage from the enemy's health
                enemy2health = enemy2health - playerdmg
                enemyhit2 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
            If missleexplosion2.CollideAgainst(enemy3) Then 'removes damage from the enemy's health
                enemy3health = enemy3health - playerdmg
                enemyhit3 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
            If missleexplosion2.CollideAgainst(enemy4) Then 'removes damage from the enemy's health
                enemy4health = enemy4health - playerdmg
                enemyhit4 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If
            If missleexplosion2.CollideAgainst(enemy5) Then 'removes damage from the enemy's health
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

        'reset bullet 1 if it goes off screen
        If bullet1.X < -23 Then
            ' A player bullet leaving past X −23 counts as a miss. The streak resets, the
            ' multiplier text is refreshed at once to 1, and the bullet is parked at 58, which
            ' frees it for the next shot.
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
        'remove health from target and reset bullet1 if collision between target and bullet 1
        If (bullet1.CollideAgainst(enemy1)) Then
            ' A hit costs the enemy playerdmg and flags its damage number. The bullet moves to 58
            ' at once, so later checks in this call no longer find it at any enemy, and one bullet
            ' damages a single enemy.
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet1.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet1.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet1.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet1.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet2.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet2.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet2.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet2.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet2.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet3.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet3.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet3.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet3.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet3.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet4.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet4.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet4.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet4.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet4.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet5.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet5.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet5.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet5.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        If (bullet5.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        ' Enemy bullets also damage any enemy they touch, which is how a reflected shot pays off.
        ' They are parked at 58 without changing bulletcount, which tracks only player bullets.
        If (bullet7.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If (bullet7.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If (bullet7.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If (bullet7.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If
        If (bullet7.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If (bullet8.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If (bullet8.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If (bullet8.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If (bullet8.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If
        If (bullet8.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If (bullet9.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If (bullet9.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If (bullet9.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If (bullet9.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If
        If (bullet9.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If (bullet10.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If (bullet10.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If (bullet10.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If (bullet10.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If
        If (bullet10.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        If (bullet11.CollideAgainst(enemy1)) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If (bullet11.CollideAgainst(enemy2)) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If (bullet11.CollideAgainst(enemy3)) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If (bullet11.CollideAgainst(enemy4)) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If (bullet11.CollideAgainst(enemy5)) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        ' With armor 0 an enemy shot does 5 damage, with armor 5 it does 5 / 2 = 2.5, and with
        ' armor 2 about 3.57.
        enemydmg = 5 / (globalVariables.armor * 0.2 + 1)
        'if touching red bullet remove health
        If bullet7.CollideAgainst(Character) Then
            ' The ship loses the full unrounded enemydmg. Rounding to one decimal happens after
            ' the subtraction, so it affects only the number shown (3.6 for armor 2) and any later
            ' hit in this call. The bullet is parked at 50, above 20, which frees it for its enemy
            ' to fire again.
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

        If bullet11.CollideAgainst(Character) Then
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

        ' The damage text stays up for about 50 calls; a new hit moves it to the ship again, but
        ' the counter keeps its count.
        If playerhitcheck = True Then
            playerhitcounter = playerhitcounter + 0.1
        End If

        If playerhitcounter > 5 Then
            playerhitcheck = False
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0
        End If


        'knockback when character hit enmies
        If Character.CollideAgainst(enemy1) Then
            ' Ramming bounce: the ship's vertical velocity is reversed and raised by 1, so a ship
            ' moving at 10 leaves at −9, and one moving at −10 leaves at 11. The result is stored
            ' so the enemy can be pushed the opposite way.
            Character.YVelocity = -Character.YVelocity + 1
            collisionvelocity1 = Character.YVelocity
            Collisionenemy1 = True
        End If

        If Character.CollideAgainst(enemy2) Then
            Character.YVelocity = -Character.YVelocity + 1
            collisionvelocity2 = Character.YVelocity
            Collisionenemy2 = True
        End If

        ' Enemies 3 to 5 add 2 to the reversed velocity instead of 1.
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

        If Character.CollideAgainst(enemy5) Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity5 = Character.YVelocity
            collisionenemy5 = True
        End If

        ' While the flag stays set, the enemy's Y velocity is the negative of the stored ship
        ' velocity plus 0.1, it loses 0.1 of X speed per call, and it spins. With a stored −9 it
        ' moves up at 9.1.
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

        If enemy1.Y > 11 Or enemy1.Y < -11 Then 'if enemy hits top or bottom of screen it takes dmg and resets collision check
            ' Leaving the ±11 band costs the enemy playerdmg on every call it stays outside. It
            ' also clears the enemy's knockback flag and sets its explosion flag; the enemy's Y is
            ' not reset here.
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

        If Collisionenemy1 = False Then 'sets enemy properties to false after collision
            ' Runs on every call for any enemy not in knockback, so its X speed is redrawn from 5
            ' to 10 on each call and its rotation is held at the fixed resting value.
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
        'centers after collisions
        If Character.CollideAgainst(enemy1) And enemy1.X < 8 And Character.Y > enemy1.Y Then
            ' When the ship overlaps an enemy that is left of X 8, the ship is pushed 1 unit away
            ' vertically on each call: up when it is above the enemy, down when below.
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
        If Character.CollideAgainst(enemy5) And enemy5.X < 8 And Character.Y > enemy5.Y Then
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
        If Character.CollideAgainst(enemy5) And enemy5.X < 8 And Character.Y < enemy5.Y Then
            Character.Y = Character.Y - 1
        End If

        ' Enemy-to-enemy contact is checked from both sides of each pair, so both enemies of a
        ' touching pair lose playerdmg, drop out of knockback and flag an explosion.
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
        If enemy1.CollideAgainst(enemy5) Then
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
        If enemy2.CollideAgainst(enemy5) Then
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
        If enemy3.CollideAgainst(enemy5) Then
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
        If enemy4.CollideAgainst(enemy5) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = True
        End If

        If enemy5.CollideAgainst(enemy1) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True
        End If
        If enemy5.CollideAgainst(enemy2) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True
        End If
        If enemy5.CollideAgainst(enemy3) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True
        End If
        If enemy5.CollideAgainst(enemy4) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = True
        End If

        '~~~~~~~~~~~~~~~~~~~~LASER DEFLECTION~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        'if spaceship hits enemy laser then laser gets deflected.
        If bullet7.CollideAgainst(reflector) Then
            ' Reflection: an enemy bullet touching the active shield is moved 2 units past it and
            ' its X velocity is negated, 20 becoming −20. It then flies back toward the enemies
            ' and can damage them through the enemy-bullet checks on later calls.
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
        If bullet11.CollideAgainst(reflector) Then
            reflect.Play()
            bullet11.X = reflector.X - 2
            bullet11.XVelocity = -bullet11.XVelocity
        End If

        If enemyhit1 = True Then 'shows enemy damage and moves it up
            ' Places the damage number on the enemy and shows playerdmg whatever caused the
            ' damage. It starts the number rising and consumes the one-shot hit flag.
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

        ' Damage number timers count up by 0.1 per call while each number is shown.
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

        If enemy1hitcounter > 2 Then 'gets rid of dmg counters o top of enemy after a cerian time so it doesnt get cluttered
            ' After about 20 calls the number is moved to X 50 and stopped. A hit before that
            ' places it again without resetting the counter.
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

        If enemy1health <= 0 Then 'if enemy has health 0 or less
            ' Kill sequence: health goes back to 20 for the next life, the death sound plays, and
            ' the blast position is captured. Then the streak rises by 1, the score is added, the
            ' HUD is refreshed at once, and the enemy respawns at X −25 with a random Y from −7 to
            ' 10.
            enemy1health = 20
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = True
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            ' The multiplier has already risen, so the first kill in a streak uses 1. Stored in an
            ' Integer, the sum is rounded: a streak of 3 gives 1.3 and scores 1, a streak of 8
            ' gives 1.8 and scores 2, and a streak of 12 gives 2.2 and scores 2.
            addedscore = 1 + 1 * (multiplier * 0.1)
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = multiplier * 0.1 + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck1 = True
            enemy1.X = -25
            enemy1.Y = FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy2health <= 0 Then
            enemy2health = 20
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
            enemy3health = 20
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
            enemy4health = 20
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
            enemy5health = 20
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


        If bullet1.CollideAgainst(bullet7) Then 'resets the enemy bullet if a player bullet hits it
            ' Only the enemy bullet is cancelled. The player bullet keeps flying and can still hit
            ' an enemy or another enemy bullet.
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If
        If bullet1.CollideAgainst(bullet8) Then 'resets the enemy bullet if a player bullet hits it
            bullet8.X = 50
            bullet8.XVelocity = 0
        End If
        If bullet1.CollideAgainst(bullet9) Then 'resets the enemy bullet if a player bullet hits it
            bullet9.X = 50
            bullet9.XVelocity = 0
        End If
        If bullet1.CollideAgainst(bullet10) Then 'resets the enemy bullet if a player bullet hits it
            bullet10.X = 50
            bullet10.XVelocity = 0
        End If
        If bullet1.CollideAgainst(bullet11) Then 'resets the enemy bullet if a player bullet hits it
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If
        If bullet2.CollideAgainst(bullet7) Then 'resets the enemy bullet if a player bullet hits it
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If
        If bullet2.CollideAgainst(bullet8) Then 'resets the enemy bullet if a player bullet hits it
            bullet8.X = 50
            bullet8.XVelocity = 0
        End If
        If bullet2.CollideAgainst(bullet9) Then 'resets the enemy bullet if a player bullet hits it
            bullet9.X = 50
            bullet9.XVelocity = 0
        End If
        If bullet2.CollideAgainst(bullet10) Then 'resets the enemy bullet if a player bullet hits it
            bullet10.X = 50
            bullet10.XVelocity = 0
        End If
        If bullet2.CollideAgainst(bullet11) Then 'resets the enemy bullet if a player bullet hits it
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If
        If bullet3.CollideAgainst(bullet7) Then 'resets the enemy bullet if a player bullet hits it
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If
        If bullet3.CollideAgainst(bullet8) Then 'resets the enemy bullet if a player bullet hits it
            bullet8.X = 50
            bullet8.XVelocity = 0
        End If
        If bullet3.CollideAgainst(bullet9) Then 'resets the enemy bullet if a player bullet hits it
            bullet9.X = 50
            bullet9.XVelocity = 0
        End If
        If bullet3.CollideAgainst(bullet10) Then 'resets the enemy bullet if a player bullet hits it
            bullet10.X = 50
            bullet10.XVelocity = 0
        End If
        If bullet3.CollideAgainst(bullet11) Then 'resets the enemy bullet if a player bullet hits it
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If
        If bullet4.CollideAgainst(bullet7) Then 'resets the enemy bullet if a player bullet hits it
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If
        If bullet4.CollideAgainst(bullet8) Then 'resets the enemy bullet if a player bullet hits it
            bullet8.X = 50
            bullet8.XVelocity = 0
        End If
        If bullet4.CollideAgainst(bullet10) Then 'resets the enemy bullet if a player bullet hits it
            bullet10.X = 50
            bullet10.XVelocity = 0
        End If
        If bullet4.CollideAgainst(bullet11) Then 'resets the enemy bullet if a player bullet hits it
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If
        If bullet4.CollideAgainst(bullet9) Then 'resets the enemy bullet if a player bullet hits it
            bullet9.X = 50
            bullet9.XVelocity = 0
        End If
        If bullet5.CollideAgainst(bullet7) Then 'resets the enemy bullet if a player bullet hits it
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If
        If bullet5.CollideAgainst(bullet8) Then 'resets the enemy bullet if a player bullet hits it
            bullet8.X = 50
            bullet8.XVelocity = 0
        End If
        If bullet5.CollideAgainst(bullet9) Then 'resets the enemy bullet if a player bullet hits it
            bullet9.X = 50
            bullet9.XVelocity = 0
        End If
        If bullet5.CollideAgainst(bullet10) Then 'resets the enemy bullet if a player bullet hits it
            bullet10.X = 50
            bullet10.XVelocity = 0
        End If
        If bullet5.CollideAgainst(bullet11) Then 'resets the enemy bullet if a player bullet hits it
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If

        If enemyexplosioncheck1 = True Then 'enemy explosions
            ' While the flag is set, the blast is pinned on each call to the coordinates stored at
            ' that enemy's last kill and kept animating.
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
        If enemyexplosioncheck5 = True Then
            explosioncounter5 = explosioncounter5 + 0.1
        End If

        If enemyexplosion1.CurrentFrameIndex >= 6 Then 'recests explosion properties after it has gone through the 6 images
            ' Frame 6 marks the end: the flag clears, and the sprite rewinds, parks at X 50 and
            ' stops animating, ready for the next trigger.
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
        'health bar at right of screen
        If health <= 10 Then
            ' A cascade of ≤ tests in which each lower threshold overrides the one before. The
            ' frame is the smallest whole number at or above health, within 1 to 10: health 6.5
            ' shows frame 7, and any health at or below 1 shows frame 1.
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

        If galaxy1.X > 22 Then 'reposititons pictures of random backgrounds after it goes of screen so it seems like it moves on forever
            ' Random.Next(−35, −25) excludes −25, so the piece restarts between −35 and −26, just
            ' beyond the −25 start used for enemies.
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

        ' Redrawn on every call from 5 to 9, since the upper bound is excluded. Because the draw
        ' repeats on each call, a shot becomes likelier the further timer.X has moved past 5.
        firethreshold1 = FlatRedBallServices.Random.Next(5, 10) 'creates random number
        firethreshold2 = FlatRedBallServices.Random.Next(5, 10) 'creates random number
        firethreshold3 = FlatRedBallServices.Random.Next(5, 10) 'creates random number
        firethreshold4 = FlatRedBallServices.Random.Next(5, 10) 'creates random number
        firethreshold5 = FlatRedBallServices.Random.Next(5, 10) 'creates random number

        If timer.X > firethreshold1 And bullet7.X > 20 And enemy1.X > -20 And enemy1.X < 0 Then 'if variable timer gets to random number and bullet is off screen and enemy is on screen fire bullet
            ' Example: with timer.X at 7 and a threshold draw of 6, enemy1 fires if bullet7 is
            ' parked above X 20 and enemy1 is between X −20 and 0. The shot starts 2 units to the
            ' enemy's right and travels right at 20.
            enemylazer.Play()
            bullet7.X = enemy1.X + 2
            bullet7.Y = enemy1.Y
            bullet7.XVelocity = 20
        End If
        If timer.X > firethreshold2 And bullet8.X > 20 And enemy2.X > -20 And enemy2.X < 0 Then 'bullets sped up
            enemylazer.Play()
            bullet8.X = enemy2.X + 2
            bullet8.Y = enemy2.Y
            bullet8.XVelocity = 20
        End If

        If timer.X > firethreshold3 And bullet9.X > 20 And enemy3.X > -20 And enemy3.X < 0 Then 'bullets sped up
            enemylazer.Play()
            bullet9.X = enemy3.X + 2
            bullet9.Y = enemy3.Y
            bullet9.XVelocity = 20
        End If
        If timer.X > firethreshold4 And bullet10.X > 20 And enemy4.X > -20 And enemy4.X < 0 Then 'bullets sped up
            enemylazer.Play()
            bullet10.X = enemy4.X + 2
            bullet10.Y = enemy4.Y
            bullet10.XVelocity = 20
        End If
        If timer.X > firethreshold5 And bullet11.X > 20 And enemy5.X > -20 And enemy5.X < 0 Then 'bullets sped up

            enemylazer.Play()
            bullet11.X = enemy5.X + 2
            bullet11.Y = enemy5.Y
            bullet11.XVelocity = 20
        End If
        If bullet7.X < -30 Then  'if enemy bullet gets off screen reposition it
            ' An enemy bullet flying right becomes free again by itself once it passes X 20, since
            ' the fire test checks only X. This check handles reflected bullets going the other
            ' way, parking them at 30.
            bullet7.X = 30
            bullet7.XVelocity = 0
        End If
        If bullet8.X < -30 Then  'if enemy bullet gets off screen reposition it
            bullet8.X = 30
            bullet8.XVelocity = 0
        End If
        If bullet9.X < -30 Then  'if enemy bullet gets off screen reposition it
            bullet9.X = 30
            bullet9.XVelocity = 0
        End If
        If bullet10.X < -30 Then  'if enemy bullet gets off screen reposition it
            bullet10.X = 30
            bullet10.XVelocity = 0
        End If

        If bullet11.X < -30 Then  'if enemy bullet gets off screen reposition it
            bullet11.X = 30
            bullet11.XVelocity = 0
        End If

        If timer.X > 10 Then 'resets timer so enemies can shoot bullets again after it gets to random number
            ' At 5 units per second the timer runs from 0 to 10 in about two seconds before this
            ' reset.
            timer.X = 0
        End If

        '~~~~~~~~~~~Level clear~~~~~~~~~~~
        If globalVariables.score >= 1500 Then

            ' Win at a score of 1500: half the score is added to cash.
            globalVariables.cash = globalVariables.cash + globalVariables.score / 2 'when leve complete player gets money equal to half of the score
            ' Only raises globalVariables.level, to 8; a higher value already stored is kept.
            If globalVariables.level <= 7 Then
                globalVariables.level = 8 'unlocks next level and vars
            End If
            'removes the level's scene, text and sprites
            SpriteManager.RemoveScene(levelScene, True)
            ' Texts and then sprites are removed one by one from the managers before the screen
            ' changes.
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
            ' MoveToScreen ends this screen's activity and names gameResults, by its full type
            ' name, as the next screen.
            MoveToScreen(GetType(gameResults).FullName) 'move to results screen
        End If
        ' Not IsActivityFinished skips this branch when the win branch above has already called
        ' MoveToScreen in the same call, so a level that is won and lost at once counts as a win.
        If health <= 0 And Not IsActivityFinished Then


            levelfail.Play()
            ' Losing still pays half the score into cash; unlike the win branch, the unlocked
            ' level is left unchanged.
            globalVariables.cash = globalVariables.cash + globalVariables.score / 2 'player gets money equal to half of the score


            'removes the level's scene, text and sprites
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
            MoveToScreen(GetType(gameResults).FullName) 'move to results screen
        End If
    End Sub

    ''' <summary>
    ''' Empty hook called by Destroy after the base class; the level's cleanup happens in the win
    ''' and lose branches of CustomActivity.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub

    ''' <summary>
    ''' Empty hook called at the end of LoadStaticContent; no static content is loaded here.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

#End Region

End Class
