' Runs one playable level of a side-scrolling space shooter as a FlatRedBall screen. AddToManagers
' calls CustomInitialize, which loads the scene, sprites, sounds and texts and resets the
' per-level counters; Activity then calls CustomActivity once per frame until activity is
' finished. CustomActivity reads the keyboard and moves the player ship vertically, and it fires
' pooled player bullets, a homing missile pair and a timed reflector shield. Three enemies drift
' right and shoot back, and every collision is resolved by hand before the health, ammo, score and
' multiplier displays are updated. Most timers are counters that grow by 0.1 per call, so their
' lengths are counted in frames, and nothing is created during play: idle sprites are parked at
' off-screen X values and a slot counts as free when its X passes a threshold. Reaching a score of
' 300 or a health of 0 removes the level's objects and moves to the results screen.
Imports FlatRedBall
Imports FlatRedBall.Graphics
Imports Microsoft.Xna.Framework.Input

Public Class level2
    Inherits Screen

    ''' <summary>
    ''' Player ship sprite, chosen in CustomInitialize from globalVariables.currentship and placed
    ''' at X 8. Bullets, missiles, the shield and the upgrade overlays are all positioned relative
    ''' to it every frame.
    ''' </summary>
    Private Character As Sprite
    ''' <summary>
    ''' Whichever ship sprite was not chosen as Character. It is loaded and removed at the end of
    ''' the level, but nothing in this class moves it.
    ''' </summary>
    Private extraship As Sprite
    ''' <summary>
    ''' Shield sprite. While active it follows the ship two units to its left, the side the enemies
    ''' come from. When off it is parked at X 50, Y 60, so enemy shots cannot touch it.
    ''' </summary>
    Private reflector As Sprite

    ''' <summary>
    ''' Player bullets 1 to 5 form a fixed pool, one per shot in the clip of 5. An idle bullet sits
    ''' at X 58, and a slot counts as free whenever its X is above 8, to the right of the ship.
    ''' </summary>
    Private bullet1 As Sprite
    Private bullet2 As Sprite
    Private bullet3 As Sprite
    Private bullet4 As Sprite
    Private bullet5 As Sprite
    ''' <summary>
    ''' Enemy shots, one per enemy: 7 belongs to enemy1, 8 to enemy2 and 9 to enemy3. A shot is free
    ''' to fire again once its X is above 20, which covers the parked positions 30, 50 and 58.
    ''' </summary>
    Private bullet7 As Sprite
    Private bullet8 As Sprite
    Private bullet9 As Sprite

    ''' <summary>
    ''' Homing missiles, always fired as a pair. They are parked at X 60 when idle and can only be
    ''' fired again once both are beyond X 11.
    ''' </summary>
    Private missle1 As Sprite
    Private missle2 As Sprite

    ''' <summary>
    ''' The three enemies move right at random speeds and wrap from X above 22 back to -25. Each has
    ''' its own numbered health, hit, collision, distance and explosion fields below.
    ''' </summary>
    Private enemy1 As Sprite
    Private enemy2 As Sprite
    Private enemy3 As Sprite

    ''' <summary>
    ''' Explosion shown where the matching enemy last died. Its animation is switched off at load
    ''' and runs only while the matching enemyexplosioncheck flag is set.
    ''' </summary>
    Private enemyexplosion1 As Sprite
    Private enemyexplosion2 As Sprite
    Private enemyexplosion3 As Sprite

    ''' <summary>
    ''' Blast left where a missile hits. These sprites have collision rectangles, so an enemy
    ''' overlapping a blast keeps taking damage every frame until the blast's animation passes frame
    ''' 5.
    ''' </summary>
    Private missleexplosion1 As Sprite
    Private missleexplosion2 As Sprite

    ''' <summary>
    ''' Background pieces that scroll right at random speeds. Past X 22 they are put back at a
    ''' random X left of the screen.
    ''' </summary>
    Private galaxy1 As Sprite
    Private galaxy2 As Sprite

    Private star1 As Sprite
    Private star2 As Sprite
    Private star3 As Sprite
    Private star4 As Sprite
    Private star5 As Sprite
    Private star6 As Sprite
    Private star7 As Sprite
    Private star8 As Sprite
    Private star9 As Sprite
    Private star10 As Sprite
    Private star11 As Sprite
    Private star12 As Sprite
    Private star13 As Sprite
    Private star14 As Sprite
    Private star15 As Sprite

    ''' <summary>
    ''' Sprite used as a clock. It moves right at 5 units per second and is put back at 0 past X 10,
    ''' so it repeats every 2 seconds. Its X is compared with random thresholds to time enemy fire.
    ''' </summary>
    Private timer As Sprite
    Private healthbar As Sprite

    ''' <summary>
    ''' Overlays for the armor, damage and speed upgrade tiers. The one whose range covers the
    ''' current upgrade level is placed on the ship, and the others are moved to X 50.
    ''' </summary>
    Private armor1 As Sprite
    Private armor2 As Sprite
    Private armor3 As Sprite
    Private armor4 As Sprite
    Private armor5 As Sprite

    Private damage1 As Sprite
    Private damage2 As Sprite
    Private damage3 As Sprite
    Private damage4 As Sprite
    Private damage5 As Sprite

    Private speed1 As Sprite
    Private speed2 As Sprite
    Private speed3 As Sprite
    Private speed4 As Sprite
    Private speed5 As Sprite

    ''' <summary>
    ''' Meter sprites whose CurrentFrameIndex is set directly each frame instead of animating: the
    ''' reflector bar uses frames 0 to 20, ammo 0 to 5 and health 1 to 10.
    ''' </summary>
    Private reflectorbar As Sprite
    Private ammobar As Sprite
    Private uibg As Sprite
    Private rocketlauncher As Sprite

    Private level2bg As Sprite


    ''' <summary>
    ''' Fire thresholds redrawn every frame, one per enemy, and compared against timer.X.
    ''' </summary>
    Private firethreshold1 As Integer
    Private firethreshold2 As Integer
    Private firethreshold3 As Integer
    ''' <summary>
    ''' Points for the latest kill. It is an Integer, so the fractional multiplier bonus is rounded
    ''' when it is assigned.
    ''' </summary>
    Private addedscore As Integer
    ''' <summary>
    ''' Random pick of 0, 1 or 2. The values 1 and 2 each start a song; 0 starts none, so
    ''' songplaying stays False and the pick is made again next frame.
    ''' </summary>
    Private songchoice As Integer

    ''' <summary>
    ''' Number of the enemy (1 to 3) that each missile steers toward; 0 means no target.
    ''' </summary>
    Private target1 As Integer
    Private target2 As Integer

    ''' <summary>
    ''' Hit points per enemy. They start at 2 and are set back to 2 after each kill.
    ''' </summary>
    Private enemy1health As Integer
    Private enemy2health As Integer
    Private enemy3health As Integer

    ''' <summary>
    ''' Damage dealt by each player hit, recomputed every frame as damage + 1.
    ''' </summary>
    Private playerdmg As Integer
    ''' <summary>
    ''' Player bullets in flight. It goes up by one per shot and down by one whenever a bullet
    ''' leaves the screen or hits something.
    ''' </summary>
    Private bulletcount As Integer
    ''' <summary>
    ''' Integer copy of the ship's vertical velocity for the speed readout, so the value shown is
    ''' rounded.
    ''' </summary>
    Private characterspeed As Integer

    ''' <summary>
    ''' Shots left before a reload, from 0 to 5. Reaching 0 clears cliploaded and starts the reload
    ''' timer.
    ''' </summary>
    Private clip As Integer

    ''' <summary>
    ''' Set when the matching enemy hits a wall, hits another enemy or dies. While it is set, that
    ''' enemy's explosion is positioned and animated each frame.
    ''' </summary>
    Private enemyexplosioncheck1 As Boolean
    Private enemyexplosioncheck2 As Boolean
    Private enemyexplosioncheck3 As Boolean

    ''' <summary>
    ''' Raised on every frame with no song playing, and consumed to start the now-playing label
    ''' sliding down.
    ''' </summary>
    Private songstart As Boolean

    ''' <summary>
    ''' reflectorpower is True while the shield is up. reflectortrue is True while the shield is
    ''' charged and can be raised with A.
    ''' </summary>
    Private reflectorpower As Boolean
    Private reflectortrue As Boolean

    ''' <summary>
    ''' Set when the player rams the matching enemy. While it is set the enemy is pushed away and
    ''' spun; it is cleared when that enemy touches a wall or another enemy.
    ''' </summary>
    Private Collisionenemy1 As Boolean
    Private Collisionenemy2 As Boolean
    Private Collisionenemy3 As Boolean

    ''' <summary>
    ''' Set when a missile pair is fired and cleared when either missile hits or leaves the screen.
    ''' Targets are picked only while this flag and the matching seekingtarget flag are both True,
    ''' so each missile locks on once per launch.
    ''' </summary>
    Private misslecheck As Boolean
    Private seekingtarget1 As Boolean
    Private seekingtarget2 As Boolean

    Private misslecountcheck1 As Boolean
    Private misslecountcheck2 As Boolean

    ''' <summary>
    ''' One-frame flags that make the matching damage number appear above the enemy; the text block
    ''' clears them in the same call.
    ''' </summary>
    Private enemyhit1 As Boolean
    Private enemyhit2 As Boolean
    Private enemyhit3 As Boolean

    ''' <summary>
    ''' Keep the matching damage number's timer running until it passes 2.
    ''' </summary>
    Private enemy1counterstr As Boolean
    Private enemy2counterstr As Boolean
    Private enemy3counterstr As Boolean

    ''' <summary>
    ''' Keeps the player damage number visible until playerhitcounter passes 5.
    ''' </summary>
    Private playerhitcheck As Boolean

    Private cliploaded As Boolean
    ''' <summary>
    ''' Player health, which starts at 10. It is a Double because armor scales each enemy hit to a
    ''' fraction.
    ''' </summary>
    Private health As Double

    Private explosioncounter1 As Double
    Private explosioncounter2 As Double
    Private explosioncounter3 As Double

    ''' <summary>
    ''' Where each enemy died. The position is captured before the enemy is moved back to the left
    ''' edge, so its explosion shows where it was hit.
    ''' </summary>
    Private explosionX1 As Double
    Private explosionX2 As Double
    Private explosionX3 As Double

    Private explosionY1 As Double
    Private explosionY2 As Double
    Private explosionY3 As Double

    ''' <summary>
    ''' Player vertical velocity captured just after a ram. The rammed enemy is given close to the
    ''' opposite of this value on every frame until its collision flag clears.
    ''' </summary>
    Private collisionvelocity1 As Double
    Private collisionvelocity2 As Double
    Private collisionvelocity3 As Double

    ''' <summary>
    ''' Frame counters that grow by 0.1 per call: songlabledowntime holds the song label down,
    ''' reflectortime measures shield uptime and reflectorcooldown measures recharge time.
    ''' </summary>
    Private songlabledowntime As Double
    Private reflectortime As Double
    Private reflectorcooldown As Double
    ''' <summary>
    ''' Kill streak. It goes up by 1 per kill and is reset to 0 when a player bullet or missile
    ''' leaves the screen; it is shown as 1 + multiplier × 0.1, so 3 kills read 1.3.
    ''' </summary>
    Private multiplier As Double
    ''' <summary>
    ''' Straight-line distance from each missile (first digit) to each enemy (second digit),
    ''' recomputed every frame.
    ''' </summary>
    Private distance11 As Double
    Private distance12 As Double
    Private distance13 As Double
    Private distance21 As Double
    Private distance22 As Double
    Private distance23 As Double
    Private missleexplosioncount1 As Double
    Private missleexplosioncount2 As Double
    ''' <summary>
    ''' shipspeed is the vertical acceleration applied while a key is held, and shipmaxspeed caps
    ''' the vertical velocity; both are derived from the speed upgrade every frame.
    ''' </summary>
    Private shipspeed As Double
    Private shipmaxspeed As Double
    ''' <summary>
    ''' Timers for the enemy damage numbers; each hides its text after passing 2, roughly 20 calls.
    ''' </summary>
    Private enemy1hitcounter As Double
    Private enemy2hitcounter As Double
    Private enemy3hitcounter As Double
    ''' <summary>
    ''' Damage one enemy shot deals to the player after the armor reduction.
    ''' </summary>
    Private enemydmg As Double
    ''' <summary>
    ''' Time the player damage number has been shown.
    ''' </summary>
    Private playerhitcounter As Double
    ''' <summary>
    ''' Reload progress. A full clip returns once this reaches 5, about 50 calls.
    ''' </summary>
    Private reloadcounter As Double

    ''' <summary>
    ''' Scene loaded from the level file. It is removed with its contents when the level ends.
    ''' </summary>
    Private levelScene As Scene

    ''' <summary>
    ''' Helper whose calls here load scenes, sprites and text, map collision rectangles and read
    ''' whether keys are held or were just pushed.
    ''' </summary>
    Dim tool As New tools

    Private scoretext As Text
    Private scoretext1 As Text


    Private multipliertext As Text
    Private multiplierX As Text


    Private playingsong As Text
    Private addedscoretext As Text
    Private enemy1dmg As Text
    Private enemy2dmg As Text
    Private enemy3dmg As Text
    Private playerdmgtxt As Text

    Private speeddisplaytxt As Text
    Private speedtxt As Text

    Private lazer As Microsoft.Xna.Framework.Audio.SoundEffect
    Private enemylazer As Microsoft.Xna.Framework.Audio.SoundEffect

    Private Death As Microsoft.Xna.Framework.Audio.SoundEffect
    Private Death2 As Microsoft.Xna.Framework.Audio.SoundEffect
    Private Death3 As Microsoft.Xna.Framework.Audio.SoundEffect

    Private playerhit As Microsoft.Xna.Framework.Audio.SoundEffect
    Private levelfail As Microsoft.Xna.Framework.Audio.SoundEffect

    Private turnon As Microsoft.Xna.Framework.Audio.SoundEffect
    Private turnoff As Microsoft.Xna.Framework.Audio.SoundEffect

    Private poweron As Microsoft.Xna.Framework.Audio.SoundEffect

    Private reflect As Microsoft.Xna.Framework.Audio.SoundEffect

    Private clipemty As Microsoft.Xna.Framework.Audio.SoundEffect
    Private reload As Microsoft.Xna.Framework.Audio.SoundEffect

    Private misslefired As Microsoft.Xna.Framework.Audio.SoundEffect

    Private choir As Microsoft.Xna.Framework.Media.Song
    Private ofstarsandmadness As Microsoft.Xna.Framework.Media.Song

    ''' <summary>
    ''' Sixty small background stars. Index 0 is never loaded, and both loops use 1 to 60 only.
    ''' </summary>
    Private stars(60) As Sprite
    ''' <summary>
    ''' Both For loops declare their own s, so they do not touch this field.
    ''' </summary>
    Private s As Integer
    Private ssSpeed As Integer = 2

    ''' <summary>
    ''' Passes the screen name "level2" to the base Screen.
    ''' </summary>
    Public Sub New()

        MyBase.New("level2")


    End Sub

    ''' <summary>
    ''' Static content is loaded and PostInitialize runs before the base initialization. Objects are
    ''' added only when shouldAddToManagers is True, and that path is the one that reaches
    ''' CustomInitialize, where every sprite, sound and text of the level is created.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)
        LoadStaticContent(ContentManagerName)
        PostInitialize()
        MyBase.Initialize(shouldAddToManagers)
        If shouldAddToManagers Then
            AddToManagers()
        End If

    End Sub

    ''' <summary>
    ''' Base objects are added first, then AddToManagersBottomUp, then CustomInitialize, so the
    ''' level's own objects are created last.
    ''' </summary>
    Public Overrides Sub AddToManagers()
        MyBase.AddToManagers()
        AddToManagersBottomUp()
        CustomInitialize()
    End Sub

    ''' <summary>
    ''' The base Activity always runs first. CustomActivity is skipped once IsActivityFinished is
    ''' set, as it is after MoveToScreen moves to the results screen.
    ''' </summary>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not IsPaused Then

            ' *** if geometry won't stay on the screen see the following article *** 
            ' http://www.flatredballgames.com/forums/index.php?/topic/25-geometry-wont-stay-on-the-screen/ 

        End If

        MyBase.Activity(firstTimeCalled)

        If Not IsActivityFinished Then
            CustomActivity(firstTimeCalled)
        End If

    End Sub

    ''' <summary>
    ''' The base Destroy runs before CustomDestroy, which is empty.
    ''' </summary>
    Public Overrides Sub Destroy()

        MyBase.Destroy()

        CustomDestroy()


    End Sub

    ''' <summary>
    ''' Saves the ShapeManager flag, sets it to True and restores it straight away with nothing in
    ''' between, so the flag ends as it was.
    ''' </summary>
    Public Overridable Sub PostInitialize()
        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
    End Sub

    Public Overridable Sub AddToManagersBottomUp()
        ' When overriden in a derived class, this method will call AddToManagers on all
        ' objects that were created in this screen.  Therefore, in the derived class you
        ' only need to add objects you create after this method is called.

    End Sub

    Public Overridable Sub ConvertToManuallyUpdated()

    End Sub


    ''' <summary>
    ''' A shared flag records any load through the global content manager. A later load with a
    ''' different manager name then throws, and CustomLoadStaticContent runs only when no exception
    ''' is thrown.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)
        If contentManagerName = FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If
        CustomLoadStaticContent(contentManagerName)
    End Sub

    ''' <summary>
    ''' Returns Nothing for every name; GetFile and GetMember below behave the same way.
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

    ''' <summary>
    ''' Shared by all instances of the screen. Once set to True, it is never set back to False.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

    ''' <summary>
    ''' Builds the whole level. Every object that later takes part in a CollideAgainst test is
    ''' passed to tool.mapCollisionRectangle right after loading, while sprites used only for
    ''' display are not.
    ''' </summary>
    Private Sub CustomInitialize()

        levelScene = tool.loadScene("Content\\levels\\leveltwo.scnx", ContentManagerName)
        ' Only the values 1 and 11 assign Character. Any other value leaves it Nothing, and the
        ' first CustomActivity call reads Character.X.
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


        missle1 = tool.loadSprite("Missle1")
        tool.mapCollisionRectangle(missle1)
        missle2 = tool.loadSprite("Missle2")
        tool.mapCollisionRectangle(missle2)

        'enemy1
        enemy1 = tool.loadSprite("enemyship1")
        tool.mapCollisionRectangle(enemy1)

        'enemy2
        enemy2 = tool.loadSprite("enemyship2")
        tool.mapCollisionRectangle(enemy2)

        'enemy3
        enemy3 = tool.loadSprite("enemyship3")
        tool.mapCollisionRectangle(enemy3)

        'enemy explosions

        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01")
        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")
        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")


        ' Missile blasts do get collision rectangles, because enemies inside a blast take damage.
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

        ' The clock reuses the bullet6 sprite and never collides with anything.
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
        level2bg = tool.loadSprite("Level2bg1")

        ' Each small star scrolls right at a fixed speed of 5. CustomActivity wraps them from X
        ' above 23 back to -23.
        For s As Integer = 1 To 60
            stars(s) = tool.loadSprite("smallstar" & s) 'This loads all the sprites I had to load each individual bgstar mannually
            stars(s).XVelocity = 5
        Next

        ' all the sound files needed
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

        choir = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//choir", ContentManagerName)
        ofstarsandmadness = FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//OfStarsAndMadness", ContentManagerName)

        'textdisplays
        scoretext = tool.loadText("score")
        scoretext1 = tool.loadText("Scoretext")
        multipliertext = tool.loadText("multiplier")
        multiplierX = tool.loadText("x")
        playingsong = tool.loadText("songplaying")
        enemy1dmg = tool.loadText("enemy1dmg")
        enemy2dmg = tool.loadText("enemy2dmg")
        enemy3dmg = tool.loadText("enemy3dmg")
        playerdmgtxt = tool.loadText("playerdmg")
        speeddisplaytxt = tool.loadText("speeddisplaytxt")
        speedtxt = tool.loadText("speedtxt")

        'these animations are set to loop, not sure why.
        enemyexplosion1.Animate = False
        enemyexplosion2.Animate = False
        enemyexplosion3.Animate = False
        missleexplosion1.Animate = False
        missleexplosion2.Animate = False
        reflectorbar.Animate = False
        ammobar.Animate = False
        healthbar.Animate = False

        'moves enemy's with randomized velocities
        enemy1.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBallServices.Random.Next(5, 11)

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

        ' At speed 5 the clock goes from 0 to 10 in about 2 seconds before CustomActivity puts it
        ' back to 0.
        timer.XVelocity = 5

        ' A health of 10 matches the top frame of the health bar.
        health = 10

        ' just resets all variables before next game so levels dont play with eachother
        score = 0
        multiplier = 0
        ' The reflector starts charged and the clip starts full with 5 shots.
        reflectortrue = True
        cliploaded = True
        clip = 5
        songcount = 1
        killcount = 0

        ' With no damage upgrade, playerdmg is 1, so each enemy takes two hits.
        enemy1health = 2
        enemy2health = 2
        enemy3health = 2

    End Sub

    ''' <summary>
    ''' Called once per frame while the screen is active. Sections run in a fixed order, and later
    ''' sections read flags set earlier in the same call: hit flags become damage numbers, and death
    ''' checks run after all damage for the frame has been applied.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)


        ' Small stars wrap at a fixed X of -23, while the numbered stars further down wrap to a
        ' random X.
        For s As Integer = 1 To 60
            If stars(s).X > 23 Then
                stars(s).X = -23
            End If
        Next


        'this cycles the background back to the other side of the screen when it gets to the end of the cycle
        ' this needs to be applied to all background objects

        playerdmg = damage + 1
        'Picks the ship to put on screen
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

        'Picks the ship to put on screen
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

        'Picks the ship to put on screen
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

        ' The launcher follows the ship only while rockets is True; otherwise it is left where it
        ' is.
        If rockets = True Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If

        ' Assigning to an Integer rounds the velocity, so 12.6 is shown as 13.
        characterspeed = Character.YVelocity
        speeddisplaytxt.DisplayText = characterspeed

        ' Speeds between -3 and 3 show as 0, which hides the small drift left by the braking logic
        ' below.
        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If

        ' Runs on every frame with no song playing. The clock reset and songstart happen even when
        ' the pick is 0 and no song starts.
        If songplaying = False Then
            songchoice = FlatRedBallServices.Random.Next(0, 3)
            ' The game clock goes back to 0 whenever a song is being chosen, because the
            ' end-of-song test below compares the clock against songlength.
            TimeManager.CurrentTime = 0
            songstart = True
        End If

        ' songlength is set with each song because the end-of-song test further down compares the
        ' clock against it.
        If songchoice = 1 And songplaying = False Then
            songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(ofstarsandmadness)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - nightwavecomposer - Simple"
            songlength = 190
        End If
        If songchoice = 2 And songplaying = False Then
            songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(choir)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - nightwavecomposer - Simple"
            songlength = 270
        End If

        ' Starts the label sliding down once per song start; songstart is cleared right away so
        ' the slide is not restarted every frame.
        If songstart = True Then
            playingsong.YVelocity = -2
            songstart = False
        End If

        ' Once the label is below 15 it stops, and each call adds 0.1 to its hold time, so it
        ' stays about 50 calls.
        If playingsong.Y < 15 Then
            songlabledowntime = songlabledowntime + 0.1
            playingsong.YVelocity = 0
        End If

        ' After the hold, the label rises and the hold counter is reset for the next song.
        If songlabledowntime > 5 Then
            playingsong.YVelocity = 2
            songlabledowntime = 0
        End If

        ' The rising label stops once it is above 24.
        If playingsong.Y > 24 Then
            playingsong.YVelocity = 0
        End If

        ' Example: with songlength 190, the next song is chosen once the clock
        ' passes 190 seconds. Until then the song repeats on its own because IsRepeating is set.
        If TimeManager.CurrentTime > songlength Then
            songplaying = False
            songcount = songcount + 1
        End If




        ' Both displays are rewritten every frame from score and multiplier, so any value written
        ' elsewhere is replaced on the next frame.
        scoretext.DisplayText = score
        multipliertext.DisplayText = ((multiplier * 0.1) + 1)

        ' With speed 4, shipspeed is 125 + 100 = 225 and shipmaxspeed is 6 + 20 = 26; with speed 0
        ' they are 125 and 20.
        shipspeed = 125 + (speed * 25)
        shipmaxspeed = (speed * 1.5) + 20


        ' Up is checked first, so holding both keys accelerates the ship upward.
        If tool.isKeyPressed(Keys.Up) Then
            Character.YAcceleration = shipspeed

        ElseIf tool.isKeyPressed(Keys.Down) Then
            Character.YAcceleration = -shipspeed

        End If

        ' Without Down held, a downward speed past -1.9 gets upward acceleration to brake; the
        ' next test does the same for upward motion without Up.
        If tool.isKeyPressed(Keys.Down) = False And Character.YVelocity < -1.9 Then
            Character.YAcceleration = shipspeed

        End If

        If tool.isKeyPressed(Keys.Up) = False And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed

        End If

        ' Once braking brings the speed within ±2 with the key released, the velocity is set to 0
        ' so the ship stops instead of swinging back and forth around zero.
        If Character.YVelocity < 2 And Character.YVelocity > -2 And tool.isKeyPressed(Keys.Up) = False Then
            Character.YVelocity = 0
        End If

        If Character.YVelocity > -2 And Character.YVelocity < 2 And tool.isKeyPressed(Keys.Down) = False Then
            Character.YVelocity = 0
        End If
        ' The clamps run after the acceleration changes, so the stored velocity never ends a frame
        ' beyond ±shipmaxspeed.
        If Character.YVelocity > shipmaxspeed Then
            Character.YVelocity = shipmaxspeed
        End If

        If Character.YVelocity < -shipmaxspeed Then
            Character.YVelocity = -shipmaxspeed
        End If

        'reflector

        If tool.isKeyPushed(Keys.A) = True And reflectorpower = False And reflectortrue = True Then
            poweron.Play()
            reflectorpower = True
        End If

        ' While charged, the bar is set to full. The frame ladder below runs later in the same
        ' call, so it replaces this value while the shield is up.
        If reflectortrue = True Then
            reflectorbar.CurrentFrameIndex = 20
        End If


        ' Each call the shield moves with the ship and its uptime grows by 0.1.
        If reflectorpower = True Then
            reflectortime = reflectortime + 0.1
            reflector.X = Character.X - 2
            reflector.Y = Character.Y
        End If

        ' After about 22 calls the shield is parked off screen, the bar is emptied and the charge
        ' is lost, which starts the cooldown.
        If reflectortime > 2.1 Then
            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = False
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = False
        End If

        ' Cooldown also grows by 0.1 per call, so recharging takes about 81 calls before turnon
        ' plays and A works again.
        If reflectortrue = False Then
            reflectorcooldown = reflectorcooldown + 0.1
        End If

        If reflectorcooldown > 8.1 Then
            turnon.Play()
            reflectortrue = True
            reflectorcooldown = 0
        End If

        ' Each test overwrites the one before, so the last threshold passed decides the frame. For
        ' example, reflectortime 1.45 passes every test up to > 1.4 and ends on frame 7; the bar
        ' counts down from 20 to 1 as the shield runs out.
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


        ' The ship wraps vertically: going above 20 puts it at -9, and going below -9 puts it at
        ' 20.
        If Character.Y > 20 Then
            Character.Y = -9
        ElseIf Character.Y < -9 Then
            Character.Y = 20
        End If


        ' Enemies move right toward the player at X 8 and reappear at -25 after passing 22,
        ' without losing health.
        If enemy1.X > 22 Then
            enemy1.X = -25
        End If
        If enemy2.X > 22 Then ' when at the right of screen enemyship wraps back to the left
            enemy2.X = -25
        End If
        If enemy3.X > 22 Then
            enemy3.X = -25
        End If


        'mapping Bullete movements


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

        'reload code

        If tool.isKeyPushed(Keys.R) = True Then
            reload.Play()
            cliploaded = False
            clip = 0


        End If

        ' An empty clip, whether from shooting or from R, starts the reload.
        If clip = 0 Then
            cliploaded = False

        End If

        ' This test runs before the counter is increased, so clipemty plays only on the first
        ' frame of a reload, while the counter is still 0.
        If reloadcounter = 0 And cliploaded = False Then
            clipemty.Play()
        End If

        If cliploaded = False Then
            reloadcounter = reloadcounter + 0.1
        End If

        ' After about 50 calls the clip is refilled to 5 and the counter returns to 0, ready for
        ' the next reload.
        If reloadcounter >= 5 Then
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0

        End If


        ' The ammo bar frame always equals the clip value from 0 to 5.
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


        'missle auto targeting system

        ' first we set the distances from the missle to the enemy

        distance11 = System.Math.Sqrt(((missle1.X - enemy1.X) * (missle1.X - enemy1.X)) + ((missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y)))
        distance12 = System.Math.Sqrt(((missle1.X - enemy2.X) * (missle1.X - enemy2.X)) + ((missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y)))
        distance13 = System.Math.Sqrt(((missle1.X - enemy3.X) * (missle1.X - enemy3.X)) + ((missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y)))
        distance21 = System.Math.Sqrt(((missle2.X - enemy1.X) * (missle2.X - enemy1.X)) + ((missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y)))
        distance22 = System.Math.Sqrt(((missle2.X - enemy2.X) * (missle2.X - enemy2.X)) + ((missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y)))
        distance23 = System.Math.Sqrt(((missle2.X - enemy3.X) * (missle2.X - enemy3.X)) + ((missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y)))

        ' Then we run multiple tests to see which ship is the closest 11,12,13 , 21 22 23 each number line coresponds to a missle line
        'the second gun chosen can't be shooting the same target as the first or it would be a waste.

        If rocketson = True Then


            ' Both missiles start just left of the ship, one unit above and one below it, and
            ' accelerate left at 20. Their target searches are reopened by the seeking flags.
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

            ' Each missile locks onto the enemy whose distance is strictly greater than both of
            ' the others, and only if that enemy is left of X 4. On a tie or when that enemy is
            ' too far right, nothing is chosen and the search repeats next frame.
            If distance11 > distance12 And distance11 > distance13 And enemy1.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 1
                seekingtarget1 = False
            End If
            If distance12 > distance11 And distance12 > distance13 And enemy2.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 2
                seekingtarget1 = False
            End If
            If distance13 > distance11 And distance13 > distance12 And enemy3.X < 4 And misslecheck = True And seekingtarget1 = True Then
                target1 = 3
                seekingtarget1 = False
            End If

            If distance21 > distance22 And distance21 > distance23 And enemy1.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 1
                seekingtarget2 = False
            End If
            If distance22 > distance21 And distance22 > distance23 And enemy2.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 2
                seekingtarget2 = False
            End If
            If distance23 > distance21 And distance23 > distance22 And enemy3.X < 4 And misslecheck = True And seekingtarget2 = True Then
                target2 = 3
                seekingtarget2 = False
            End If

            ' Trace: targets 2 and 2 make target1 3, and 0 and 0 make target1 1. Targets 3 and 3
            ' make target1 4, which matches none of the steering tests below, so missle1 keeps its
            ' current vertical velocity.
            If target1 = target2 Then
                target1 = target1 + 1
            End If


            'move the missle towards chosen target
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
            If target1 = 3 And missle1.Y > enemy3.Y Then
                missle1.YVelocity = -8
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


            ' Collision detection for missles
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

            ' A blast is hidden and reset after frame 5, ending the damage it deals.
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

            ' missles that leave the screen are parked off screen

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

            ' missle explosions vs enemy's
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


        End If

        'colisiondettection for magnetic bullets

        'magnetic bullets vs space



        If bullet1.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet1.XVelocity = 0
            bullet1.X = 58
            bulletcount = bulletcount - 1

        End If

        If bullet2.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet2.XVelocity = 0
            bullet2.X = 58
            bulletcount = bulletcount - 1

        End If

        If bullet3.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet3.XVelocity = 0
            bullet3.X = 58
            bulletcount = bulletcount - 1
        End If

        If bullet4.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet4.XVelocity = 0
            bullet4.X = 58
            bulletcount = bulletcount - 1
        End If

        If bullet5.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet5.XVelocity = 0
            bullet5.X = 58
            bulletcount = bulletcount - 1
        End If

        'magnetic bullets vs enemy 1,2,3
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

        ' enemy lazer vs enemy's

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

        'enemy bullets vs player
        enemydmg = 1 / (armor * 0.2 + 1)

        ' Health loses the unrounded damage, and only the displayed number is rounded, so armor 3
        ' removes 0.625 but shows 0.6. The shot is then parked at X 50, where it is free for its
        ' enemy to fire again.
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

        ' The player damage number drifts up for about 50 calls and is then moved off screen.
        If playerhitcheck = True Then
            playerhitcounter = playerhitcounter + 0.1
        End If


        If playerhitcounter > 5 Then
            playerhitcheck = False
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0
        End If

        'these detect collision between player and enemy ships. when the collision is felt I use the number to retrieve the velocity at the time of collision which I then use to send the ship in the opposite direction at the same velocity with the added value added to the velocity so the longer they bump the further apart they move away from eachother.

        ' then the code is used to send the objects kiting off screen.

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

        ' While rammed, the enemy gets the opposite vertical speed, slows by 0.1 horizontally per
        ' frame and spins until a wall or another enemy clears its flag.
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

        'enemy collision for wall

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

        ' Runs on every frame the flag is clear, not only once, so the enemy's rightward speed is
        ' redrawn from 5 to 10 each frame, and its spin and vertical speed are cleared back to the
        ' fixed rotation.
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


        'prevent player from sitting on enemy  

        If Character.CollideAgainst(enemy1) And enemy1.X < 8 And Character.Y > enemy1.Y Then
            Character.Y = Character.Y + 1
        End If

        If Character.CollideAgainst(enemy2) And enemy2.X < 8 And Character.Y > enemy2.Y Then
            Character.Y = Character.Y + 1

        End If

        If Character.CollideAgainst(enemy3) And enemy3.X < 8 And Character.Y > enemy3.Y Then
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

        'enemy collision for enemy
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


        'enemy bullets vs player reflector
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

        'counter stuff for enemy hit damage above head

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

        If enemy1counterstr = True Then
            enemy1hitcounter = enemy1hitcounter + 0.1
        End If
        If enemy2counterstr = True Then
            enemy2hitcounter = enemy2hitcounter + 0.1
        End If
        If enemy3counterstr = True Then
            enemy3hitcounter = enemy3hitcounter + 0.1
        End If

        ' After about 20 calls the damage number is moved to X 50 and stopped.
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


        'enemyhealth
        If enemy1health <= 0 Then
            enemy1health = 2
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = True
            killcount = killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            score = score + addedscore
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)

            scoretext.DisplayText = score
            enemyexplosioncheck1 = True

            'randomize position
            enemy1.X = -25
            ' Random.Next(-7, 11) gives a new Y from -7 to 10, inside the ±11 walls.
            enemy1.Y = FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy2health <= 0 Then
            enemy2health = 2
            Death.Play()
            explosionX2 = enemy2.X
            explosionY2 = enemy2.Y
            enemy2.Animate = True
            killcount = killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            score = score + addedscore
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            scoretext.DisplayText = score
            enemyexplosioncheck2 = True

            'randomize position
            enemy2.X = -25
            enemy2.Y = FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy3health <= 0 Then
            enemy3health = 2
            Death.Play()
            explosionX3 = enemy3.X
            explosionY3 = enemy3.Y
            enemy3.Animate = True
            killcount = killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            score = score + addedscore
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            scoretext.DisplayText = score
            enemyexplosioncheck3 = True

            'randomize position
            enemy3.X = -25
            enemy3.Y = FlatRedBallServices.Random.Next(-7, 11)
        End If

        ' player bullet vs enemy bullets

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
        If bullet4.CollideAgainst(bullet7) Then
            bullet7.X = 50
            bullet7.XVelocity = 0
        End If
        If bullet4.CollideAgainst(bullet8) Then
            bullet8.X = 50
            bullet8.XVelocity = 0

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


        ' enemy explosions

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
        If enemyexplosioncheck1 = True Then
            explosioncounter1 = explosioncounter1 + 0.1

        End If
        If enemyexplosioncheck2 = True Then
            explosioncounter2 = explosioncounter2 + 0.1

        End If
        If enemyexplosioncheck3 = True Then
            explosioncounter3 = explosioncounter3 + 0.1

        End If


        ' At frame 6 the explosion ends: its flag is cleared, it is rewound to frame 0, parked at
        ' X 50 and frozen for the next death.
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

        'healthmeter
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


        ' space background wrapping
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

        'enemy bullets

        firethreshold1 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold2 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold3 = FlatRedBallServices.Random.Next(5, 10)

        ' An enemy fires when the clock has passed its threshold, its shot is free (X above 20)
        ' and it is between X -20 and 0. For example, timer.X 7.3 with threshold 6 fires, sending
        ' the shot right at 20 from two units ahead of the enemy.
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


        'code to reset bullets that have been fired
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

        ' The clock is put back to 0 past X 10 so the thresholds from 5 to 9 are crossed again on
        ' each cycle.
        If timer.X > 10 Then

            timer.X = 0

        End If


        '    '''''''''''''''''''''''Next level! ''''''''''''''''''''''''''
        '
        If score >= 300 Then
            cash = cash + (score / 2)
            ' reward for winning per the map

            If globalVariables.level <= 2 Then
                globalVariables.level = 3
            End If
            ' The scene, the text objects and the sprites are removed before MoveToScreen hands
            ' control to the results screen.
            FlatRedBall.SpriteManager.RemoveScene(levelScene, True)

            TextManager.RemoveText(scoretext)
            TextManager.RemoveText(scoretext1)
            TextManager.RemoveText(multiplierX)
            TextManager.RemoveText(multipliertext)
            TextManager.RemoveText(playingsong)
            TextManager.RemoveText(enemy1dmg)
            TextManager.RemoveText(enemy2dmg)
            TextManager.RemoveText(enemy3dmg)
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

            SpriteManager.RemoveSprite(bullet1)
            SpriteManager.RemoveSprite(bullet2)
            SpriteManager.RemoveSprite(bullet3)
            SpriteManager.RemoveSprite(bullet4)
            SpriteManager.RemoveSprite(bullet5)
            SpriteManager.RemoveSprite(bullet7)
            SpriteManager.RemoveSprite(bullet8)
            SpriteManager.RemoveSprite(bullet9)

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


        ' The IsActivityFinished test keeps this branch from running in the same call after the
        ' win branch has already moved to the results screen. A loss also adds half the score to
        ' cash.
        If health <= 0 And Not IsActivityFinished Then
            levelfail.Play()
            cash = cash + (score / 2)

            FlatRedBall.SpriteManager.RemoveScene(levelScene, True)

            TextManager.RemoveText(scoretext)
            TextManager.RemoveText(scoretext1)
            TextManager.RemoveText(multiplierX)
            TextManager.RemoveText(multipliertext)
            TextManager.RemoveText(playingsong)
            TextManager.RemoveText(enemy1dmg)
            TextManager.RemoveText(enemy2dmg)
            TextManager.RemoveText(enemy3dmg)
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

            SpriteManager.RemoveSprite(bullet1)
            SpriteManager.RemoveSprite(bullet2)
            SpriteManager.RemoveSprite(bullet3)
            SpriteManager.RemoveSprite(bullet4)
            SpriteManager.RemoveSprite(bullet5)
            SpriteManager.RemoveSprite(bullet7)
            SpriteManager.RemoveSprite(bullet8)
            SpriteManager.RemoveSprite(bullet9)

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

            SpriteManager.RemoveSprite(level2bg)


            MoveToScreen(GetType(gameResults).FullName)


        End If
    End Sub

    ''' <summary>
    ''' Runs after the base Destroy; it is empty, so no extra cleanup happens here.
    ''' </summary>
    Private Sub CustomDestroy()


    End Sub

    ''' <summary>
    ''' Called at the end of LoadStaticContent; it is empty, so the level loads no extra static
    ''' content.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub

End Class
