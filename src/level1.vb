''' <summary>
''' Runs one playable level as a FlatRedBall screen. The player's ship stays at X 8 and moves only
''' up and down; it fires shots and a steering pair of missiles leftwards and can raise a
''' short-lived reflector, while three enemies drift rightwards, fire back and wrap round.
''' Initialize loads static content, and AddToManagers then calls CustomInitialize, which loads the
''' scene, looks up every sprite, text and sound, and sets starting values; after that Activity runs
''' CustomActivity each frame until the screen has moved on. Nearly all state lives in fields shared
''' across that one long update, and sprites parked at large X values (30, 50, 58, 60) count as not
''' in use. Score, kills, song state, upgrades and cash live in globalVariables, and reaching 200
''' score or losing all health tears the level down and moves to the gameResults screen.
''' </summary>
Public Class level1
    Inherits FlatRedBall.Screens.Screen

    #Region "Fields"

    ''' <summary>
    ''' The player ship. CustomInitialize picks it from two scene sprites by
    ''' globalVariables.currentship and pins it at X 8. From then on only its Y changes, through
    ''' acceleration from the arrow keys, vertical wrapping and nudges away from enemies.
    ''' </summary>
    Private Character As FlatRedBall.Sprite
    ''' <summary>
    ''' The ship sprite not picked as Character. This screen only loads it and removes it on exit.
    ''' </summary>
    Private extraship As FlatRedBall.Sprite
    ''' <summary>
    ''' The shield sprite. While the reflector is on it sits 2 units left of the ship, and when it
    ''' switches off it is parked at (50, 60). Enemy shots bullet7 to bullet8 and bullet9 that touch
    ''' it have their X velocity reversed.
    ''' </summary>
    Private reflector As FlatRedBall.Sprite
    ''' <summary>
    ''' bullet1 to bullet5 form the player's shot pool. A shot counts as free while its X is above
    ''' 8, is fired leftwards at -100, and is parked back at X 58 when it hits an enemy or passes X
    ''' -23.
    ''' </summary>
    Private bullet1 As FlatRedBall.Sprite
    Private bullet2 As FlatRedBall.Sprite
    Private bullet3 As FlatRedBall.Sprite
    Private bullet4 As FlatRedBall.Sprite
    Private bullet5 As FlatRedBall.Sprite
    ''' <summary>
    ''' bullet7, bullet8 and bullet9 are the enemy shots, one for each of enemy1, enemy2 and enemy3.
    ''' Each can be fired again once its X is above 20, which covers the parking spots 30, 50 and 58
    ''' and also a shot that has flown past the ship.
    ''' </summary>
    Private bullet7 As FlatRedBall.Sprite
    Private bullet8 As FlatRedBall.Sprite
    Private bullet9 As FlatRedBall.Sprite
    ''' <summary>
    ''' The two missiles always launch together, only when both have X above 11. They accelerate
    ''' leftwards and are parked at X 60 with all motion cleared when they hit something or leave
    ''' the left edge.
    ''' </summary>
    Private missle1 As FlatRedBall.Sprite
    Private missle2 As FlatRedBall.Sprite
    ''' <summary>
    ''' The three enemies move rightwards at a random 5 to 10 units per second and wrap from X 22
    ''' back to -25. Each has its own health, hit text, knock-back flag and explosion sprite,
    ''' handled by parallel blocks in CustomActivity.
    ''' </summary>
    Private enemy1 As FlatRedBall.Sprite
    Private enemy2 As FlatRedBall.Sprite
    Private enemy3 As FlatRedBall.Sprite
    ''' <summary>
    ''' Enemy explosion sprites get no collision rectangle, since they never enter a collision test.
    ''' While their check flag is set they play at the position saved at the kill.
    ''' </summary>
    Private enemyexplosion1 As FlatRedBall.Sprite
    Private enemyexplosion2 As FlatRedBall.Sprite
    Private enemyexplosion3 As FlatRedBall.Sprite
    ''' <summary>
    ''' Missile explosion sprites do get collision rectangles. Each frame one overlaps an enemy, it
    ''' deals damage, until its animation passes frame 5.
    ''' </summary>
    Private missleexplosion1 As FlatRedBall.Sprite
    Private missleexplosion2 As FlatRedBall.Sprite
    ''' <summary>
    ''' Background sprites drift rightwards at a random 5 to 10 and are moved back to a random X
    ''' from -35 to -26 once past X 22.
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
    ''' Serves as a clock. It moves at X velocity 5 and is reset to 0 once past 10, so each cycle
    ''' lasts about two seconds, and enemies may fire while its X is above that frame's firing
    ''' threshold.
    ''' </summary>
    Private timer As FlatRedBall.Sprite
    ''' <summary>
    ''' Frame index tracks remaining health from 10 down to 1, through the cascade near the end of
    ''' CustomActivity.
    ''' </summary>
    Private healthbar As FlatRedBall.Sprite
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
    ''' Frame 20 means the reflector is ready, frames 20 down to 1 show it running out while on, and
    ''' frame 0 is set for the cooldown.
    ''' </summary>
    Private reflectorbar As FlatRedBall.Sprite
    ''' <summary>
    ''' Frame index equals the number of shots left in the clip, from 5 to 0.
    ''' </summary>
    Private ammobar As FlatRedBall.Sprite
    Private uibg As FlatRedBall.Sprite
    ''' <summary>
    ''' Follows the ship only while globalVariables.rockets is True; otherwise it stays wherever it
    ''' last was.
    ''' </summary>
    Private rocketlauncher As FlatRedBall.Sprite

    ''' <summary>
    ''' Rerolled every frame to a value from 5 to 9, one per enemy, and compared with the clock
    ''' sprite's X to decide whether that enemy fires.
    ''' </summary>
    Private firethreshold1 As Integer
    Private firethreshold2 As Integer
    Private firethreshold3 As Integer
    ''' <summary>
    ''' Points for one kill. Since the field is an Integer, the Double 1 + multiplier * 0.1 is
    ''' rounded on assignment: multiplier 4 gives 1.4, stored as 1, and multiplier 10 gives 2.
    ''' </summary>
    Private addedscore As Integer
    ''' <summary>
    ''' 0, 1 or 2 from the random roll. 1 and 2 pick a song, and 0 plays nothing, so the roll
    ''' repeats on the next frame.
    ''' </summary>
    Private songchoice As Integer

    ''' <summary>
    ''' Which enemy (1 to 3) each missile steers towards; 0 means none. A hit, a miss off the left
    ''' edge or a missile explosion damaging an enemy sets it back to 0.
    ''' </summary>
    Private target1 As Integer
    Private target2 As Integer

    ''' <summary>
    ''' Every enemy starts at 1 and is reset to 1 after each kill, so any hit with playerdmg of at
    ''' least 1 destroys it.
    ''' </summary>
    Private enemy1health As Integer
    Private enemy2health As Integer
    Private enemy3health As Integer
    ''' <summary>
    ''' Damage dealt by each player hit, recomputed every frame as globalVariables.damage + 1.
    ''' </summary>
    Private playerdmg As Integer

    ''' <summary>
    ''' Goes up by one per player shot and down by one whenever a player shot hits an enemy or
    ''' leaves the left edge.
    ''' </summary>
    Private bulletcount As Integer
    Private characterspeed As Integer

    ''' <summary>
    ''' Shots left, from 5 down to 0. Reaching 0 unloads the clip and starts the timed reload.
    ''' </summary>
    Private clip As Integer

    ''' <summary>
    ''' Set when an enemy is killed, knocked out of bounds or rammed by another enemy. While set,
    ''' that enemy's explosion sprite is shown and animated until it reaches frame 6.
    ''' </summary>
    Private enemyexplosioncheck1 As Boolean
    Private enemyexplosioncheck2 As Boolean
    Private enemyexplosioncheck3 As Boolean
    ''' <summary>
    ''' Set on the frame a new song is chosen and cleared right after, so the song label gets its
    ''' downward push only once.
    ''' </summary>
    Private songstart As Boolean
    ''' <summary>
    ''' reflectorpower is True while the shield is up. reflectortrue is True while it may be raised,
    ''' and becomes False for the cooldown after it expires.
    ''' </summary>
    Private reflectorpower As Boolean
    Private reflectortrue As Boolean
    ''' <summary>
    ''' Set when the ship rams that enemy; while set, the enemy keeps a knock-back velocity and
    ''' spins. It clears when the enemy leaves Y -11 to 11 or collides with another enemy.
    ''' </summary>
    Private Collisionenemy1 As Boolean
    Private Collisionenemy2 As Boolean
    Private Collisionenemy3 As Boolean
    ''' <summary>
    ''' Set at launch, and cleared when either missile hits an enemy or leaves the left edge. Target
    ''' locking needs it, so once it clears the missile still in flight cannot lock a new target.
    ''' </summary>
    Private misslecheck As Boolean
    ''' <summary>
    ''' True while missile 1 still needs a target, and cleared once one is chosen. seekingtarget2
    ''' does the same for missile 2.
    ''' </summary>
    Private seekingtarget1 As Boolean
    Private seekingtarget2 As Boolean
    Private misslecountcheck1 As Boolean
    Private misslecountcheck2 As Boolean
    ''' <summary>
    ''' One-frame flags that ask for the enemy's damage text to be shown at its current position;
    ''' the popup block clears them straight away.
    ''' </summary>
    Private enemyhit1 As Boolean
    Private enemyhit2 As Boolean
    Private enemyhit3 As Boolean
    ''' <summary>
    ''' True while that enemy's damage text is visible, so its hit counter runs.
    ''' </summary>
    Private enemy1counterstr As Boolean
    Private enemy2counterstr As Boolean
    Private enemy3counterstr As Boolean
    ''' <summary>
    ''' True while the damage text over the ship is visible. Each new hit sets it again without
    ''' restarting playerhitcounter.
    ''' </summary>
    Private playerhitcheck As Boolean
    ''' <summary>
    ''' False from the moment the clip empties, or R is pushed, until the reload counter reaches 5;
    ''' no player shot can fire meanwhile.
    ''' </summary>
    Private cliploaded As Boolean

    ''' <summary>
    ''' Player health starts at 10 and falls by enemydmg per hit. At 0 or below the level is lost.
    ''' </summary>
    Private health As Double
    Private explosioncounter1 As Double
    Private explosioncounter2 As Double
    Private explosioncounter3 As Double
    ''' <summary>
    ''' Where each enemy was when it died, saved before the enemy is moved back to X -25, so its
    ''' explosion plays at the right spot.
    ''' </summary>
    Private explosionX1 As Double
    Private explosionX2 As Double
    Private explosionX3 As Double
    Private explosionY1 As Double
    Private explosionY2 As Double
    Private explosionY3 As Double
    ''' <summary>
    ''' The ship's Y velocity just after bouncing off that enemy. The enemy is then given the
    ''' opposite plus 0.1 so the two fly apart.
    ''' </summary>
    Private collisionvelocity1 As Double
    Private collisionvelocity2 As Double
    Private collisionvelocity3 As Double
    ''' <summary>
    ''' How long the song label has rested below Y 15, in steps of 0.1 per frame.
    ''' </summary>
    Private songlabledowntime As Double
    ''' <summary>
    ''' reflectortime counts the active shield in steps of 0.1 per frame and ends it past 2.1.
    ''' reflectorcooldown counts the same way and makes the shield ready again past 8.1.
    ''' </summary>
    Private reflectortime As Double
    Private reflectorcooldown As Double
    ''' <summary>
    ''' Kills in a row since the last miss. Each kill adds 1; a player shot or missile reaching the
    ''' left edge resets it to 0. The shown multiplier is 1 + multiplier * 0.1.
    ''' </summary>
    Private multiplier As Double
    ''' <summary>
    ''' Straight-line distance from each missile to each enemy. The first digit is the missile and
    ''' the second the enemy, so distance23 is missile 2 to enemy 3.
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
    ''' Ship acceleration and top vertical speed, both derived from globalVariables.speed each
    ''' frame.
    ''' </summary>
    Private shipspeed As Double
    Private shipmaxspeed As Double
    ''' <summary>
    ''' Time each enemy's damage text has been shown, in steps of 0.1 per frame. Past 2 the text is
    ''' hidden.
    ''' </summary>
    Private enemy1hitcounter As Double
    Private enemy2hitcounter As Double
    Private enemy3hitcounter As Double
    ''' <summary>
    ''' Health lost per enemy hit, derived each frame from armor.
    ''' </summary>
    Private enemydmg As Double
    Private playerhitcounter As Double
    ''' <summary>
    ''' Grows by 0.1 per frame while the clip is unloaded. At 5 or more the clip refills.
    ''' </summary>
    Private reloadcounter As Double

    Private levelScene As FlatRedBall.Scene

    ''' <summary>
    ''' Every scene, sprite and text lookup and every key test in this screen goes through this
    ''' helper.
    ''' </summary>
    Private tool As tools = New tools()

    Private scoretext As FlatRedBall.Graphics.Text
    Private scoretext1 As FlatRedBall.Graphics.Text
    Private multipliertext As FlatRedBall.Graphics.Text
    Private multiplierX As FlatRedBall.Graphics.Text
    Private playingsong As FlatRedBall.Graphics.Text
    Private addedscoretext As FlatRedBall.Graphics.Text
    ''' <summary>
    ''' Damage popups, one per enemy, showing playerdmg. They rise at 3 units per second and are
    ''' parked at X 50 once their counter passes 2.
    ''' </summary>
    Private enemy1dmg As FlatRedBall.Graphics.Text
    Private enemy2dmg As FlatRedBall.Graphics.Text
    Private enemy3dmg As FlatRedBall.Graphics.Text
    Private playerdmgtxt As FlatRedBall.Graphics.Text
    Private speeddisplaytxt As FlatRedBall.Graphics.Text
    Private speedtxt As FlatRedBall.Graphics.Text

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
    ''' Declared with bound 60, so indices 0 to 60 exist. Both loops use only 1 to 60, which leaves
    ''' stars(0) as Nothing.
    ''' </summary>
    Private stars(60) As FlatRedBall.Sprite
    Private s As Integer
    Private ssSpeed As Integer = 2

    ''' <summary>
    ''' Shared by all instances. Once any load has used the global content manager, a later load
    ''' with another manager throws.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

    #End Region

    #Region "Initialize"

    ''' <summary>
    ''' Registers the screen under the name "level1" with the base Screen.
    ''' </summary>
    Public Sub New()

        MyBase.New("level1")

    End Sub

    ''' <summary>
    ''' Runs static loading, PostInitialize and the base Initialize in that order. CustomInitialize
    ''' is reached only through AddToManagers, so with a False flag none of the level's sprites are
    ''' looked up until AddToManagers is called separately.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal addToManagersFlag As Boolean)

        LoadStaticContent(ContentManagerName)

        PostInitialize()
        MyBase.Initialize(addToManagersFlag)

        If (addToManagersFlag) Then

            AddToManagers()

        End If

    End Sub

    ''' <summary>
    ''' The base managers are added first, then this screen's bottom-up step, and only then
    ''' CustomInitialize, which needs them in place.
    ''' </summary>
    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()

        AddToManagersBottomUp()

        CustomInitialize()

    End Sub

    #End Region

    #Region "Activity"

    ''' <summary>
    ''' Called once per frame by the engine. The base Activity runs first so that IsActivityFinished
    ''' reflects any screen change before the level logic runs.
    ''' </summary>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not IsPaused Then

        Else

        End If

        MyBase.Activity(firstTimeCalled)

        ' After MoveToScreen, the win or loss teardown has already removed the sprites, so the
        ' level logic must not run again.
        If Not IsActivityFinished Then

            CustomActivity(firstTimeCalled)

        End If

    End Sub

    ''' <summary>
    ''' The base cleanup runs before CustomDestroy, which is empty here.
    ''' </summary>
    Public Overrides Sub Destroy()

        MyBase.Destroy()

        CustomDestroy()

    End Sub

    #End Region

    #Region "Methods"

    ''' <summary>
    ''' Saves the ShapeManager suppress flag, sets it to True and restores it at once, so the flag
    ''' ends as it began.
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
    ''' Enforces one rule: loading with the global content manager and then with any other manager
    ''' throws, while the reverse order is allowed. After the check it hands off to
    ''' CustomLoadStaticContent.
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
    ''' Returns Nothing whatever name is passed. GetFile and GetMember below do the same.
    ''' </summary>
    <System.Obsolete("Use GetFile instead")> _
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
    ''' Builds the level. It loads the scene, looks up every sprite and text by name, gives
    ''' collision rectangles only to sprites used in collision tests, and loads sounds and songs.
    ''' Then it sets starting speeds and values; CustomActivity relies on each of these fields being
    ''' non-null.
    ''' </summary>
    Private Sub CustomInitialize()

        levelScene = tool.loadScene("Content\\levels\\leveloneone.scnx", ContentManagerName)

        ' globalVariables.currentship must be 1 or 11. Any other value leaves Character as
        ' Nothing, and the first frame of CustomActivity then fails on it.
        If globalVariables.currentship = 1 Then
            Character = tool.loadSprite("ship11")
            ' X 8 is the ship's fixed column. Enemy checks such as enemy X below 8 and the
            ' shot-availability test bullet X above 8 are measured against it.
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


        enemy1 = tool.loadSprite("enemyship1")
        tool.mapCollisionRectangle(enemy1)
        enemy2 = tool.loadSprite("enemyship2")
        tool.mapCollisionRectangle(enemy2)
        enemy3 = tool.loadSprite("enemyship3")
        tool.mapCollisionRectangle(enemy3)

        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01")
        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")
        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")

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

        ' The clock sprite is the scene sprite named "bullet6"; it only moves and resets and never
        ' enters a collision test.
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

        ' Loads smallstar1 to smallstar60 into slots 1 to 60, all drifting right at 5.
        ' CustomActivity wraps them from X 23 to -23.
        Dim i As Integer
        For i = 1 To 60
            stars(i) = tool.loadSprite("smallstar" & i)
            stars(i).XVelocity = 5
        Next


        ' Sound effects are loaded without a content manager name, while the two songs below pass
        ' ContentManagerName.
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

        ' Set Explosion States
        enemyexplosion1.Animate = False
        enemyexplosion2.Animate = False
        enemyexplosion3.Animate = False
        missleexplosion1.Animate = False
        missleexplosion2.Animate = False
        reflectorbar.Animate = False
        ammobar.Animate = False
        healthbar.Animate = False

        ' Random.Next(5, 11) excludes its upper bound, so each starting speed is a whole number
        ' from 5 to 10.
        enemy1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)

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
        ' At X velocity 5, and with the reset at X 10, the clock takes about two seconds per
        ' cycle.
        timer.XVelocity = 5
        health = 10

        globalVariables.score = 0
        multiplier = 0
        ' The reflector starts ready and the clip starts full with 5 shots.
        reflectortrue = True
        cliploaded = True
        clip = 5
        ' songcount starts at 1.
        globalVariables.songcount = 1
        globalVariables.killcount = 0

        enemy1health = 1
        enemy2health = 1
        enemy3health = 1

    End Sub

    ''' <summary>
    ''' Runs one frame of the level. The steps run in a fixed order: scrolling and upgrade overlays,
    ''' music, movement, reflector and ammo, missiles, shots and collisions, damage popups and
    ''' kills, explosions, health bar, enemy fire, and finally the win and loss checks. Later steps
    ''' read values set earlier in the same frame.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        Dim i As Integer
        ' Small stars wrap from past X 23 back to -23. Slot 0 is skipped because it was never
        ' loaded.
        For i = 1 To 60
            If stars(i).X > 23 Then
                stars(i).X = -23
            End If
        Next

        ' With damage 0 each hit deals 1; with damage 4 it deals 5.
        playerdmg = globalVariables.damage + 1

        ' Armor, damage and speed each have five overlay sprites. The one whose range holds the
        ' stat follows the ship and the rest are parked at X 50. The ranges are 1-2, 3-5, 6-8,
        ' 9-11 and 12-16, so armor 7 shows armor3, and a value of 0 or 17 and up shows none.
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

        ' No Else branch here, so once rockets turns False the launcher stays at the ship's last
        ' position instead of being parked.
        If globalVariables.rockets = True Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If

        ' Assigning the Single velocity to the Integer field rounds it, so -7.6 shows -8. Speeds
        ' between -3 and 3 are then shown as 0.
        characterspeed = Character.YVelocity
        speeddisplaytxt.DisplayText = characterspeed

        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If

        ' While no song is flagged as playing, a new choice is rolled every frame and the time
        ' manager clock is reset to 0. The song-end check below measures from that reset.
        If globalVariables.songplaying = False Then
            songchoice = FlatRedBall.FlatRedBallServices.Random.Next(0, 3)
            FlatRedBall.TimeManager.CurrentTime = 0
            songstart = True
        End If

        ' Choices 1 and 2 each start their song on repeat, set the label text and store the song's
        ' length in seconds. Setting songplaying stops the reroll on later frames.
        If songchoice = 1 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(ofstarsandmadness)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - privevio - Simple"
            globalVariables.songlength = 190
        End If

        If songchoice = 2 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(choir)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - privevio - Simple"
            globalVariables.songlength = 270
        End If

        ' Gives the label its single downward push at 2 units per second when a song starts.
        If songstart = True Then
            playingsong.YVelocity = -2
            songstart = False
        End If

        ' Below Y 15 the label is held still and its rest time counts up by 0.1 per frame. Past 5
        ' it is pushed upwards and the count restarts, and above Y 24 it is stopped.
        If playingsong.Y < 15 Then
            songlabledowntime += 0.1
            playingsong.YVelocity = 0

        End If

        If songlabledowntime > 5 Then
            playingsong.YVelocity = 2
            songlabledowntime = 0
        End If

        If playingsong.Y > 24 Then
            playingsong.YVelocity = 0
        End If

        ' The end time is songlength, measured from the last clock reset, for example 190 seconds.
        If FlatRedBall.TimeManager.CurrentTime > globalVariables.songlength Then
            globalVariables.songplaying = False
            globalVariables.songcount += 1
        End If

        ' The score text is rewritten every frame, so a score changed elsewhere appears on the
        ' next frame.
        scoretext.DisplayText = globalVariables.score

        multipliertext.DisplayText = ((multiplier * 0.1) + 1)
        ' With speed 0 the ship accelerates at 125 and tops out at 20; with speed 4 it accelerates
        ' at 225 and tops out at 26.
        shipspeed = 125 + (globalVariables.speed * 25)
        shipmaxspeed = (globalVariables.speed * 1.5) + 20

        ' Up takes priority when both arrows are held. With neither held, the acceleration from
        ' the last frame stays until a braking rule below replaces it.
        If tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Up) Then
            Character.YAcceleration = shipspeed
        ElseIf tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Down) Then
            Character.YAcceleration = -shipspeed
        End If

        ' Braking: once the key for the current direction is released and speed is beyond 1.9,
        ' acceleration is set against the motion.
        If tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Down) = False And Character.YVelocity < -1.9 Then
            Character.YAcceleration = shipspeed
        End If

        If tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Up) = False And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed
        End If

        ' Taken together, these two checks zero any speed strictly between -2 and 2 unless both
        ' arrow keys are held, so braking stops instead of reversing the ship.
        If Character.YVelocity < 2 And Character.YVelocity > -2 And tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Up) = False Then
            Character.YVelocity = 0
        End If

        If Character.YVelocity > -2 And Character.YVelocity < 2 And tool.isKeyPressed(Microsoft.Xna.Framework.Input.Keys.Down) = False Then
            Character.YVelocity = 0
        End If

        ' Clamps speed to plus or minus shipmaxspeed after the input and braking rules have set
        ' acceleration for this frame.
        If Character.YVelocity > shipmaxspeed Then
            Character.YVelocity = shipmaxspeed
        End If

        If Character.YVelocity < -shipmaxspeed Then
            Character.YVelocity = -shipmaxspeed
        End If

        ' Needs the reflector to be ready and not already on. The power-on sound plays only on the
        ' frame it starts.
        If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.A) And reflectorpower = False And reflectortrue = True Then
            poweron.Play()
            reflectorpower = True
        End If

        ' Shows a full bar while ready; while the shield is on, the cascade below overwrites this.
        If reflectortrue = True Then
            reflectorbar.CurrentFrameIndex = 20
        End If


        ' Keeps the shield 2 units ahead of the ship each frame and counts its time by 0.1.
        If reflectorpower = True Then
            reflectortime += 0.1
            reflector.X = Character.X - 2
            reflector.Y = Character.Y

        End If

        ' Past 2.1, about 22 frames, the shield is parked and switched off, and the cooldown
        ' begins. reflectortime is reset here, before the bar cascade, so that cascade leaves
        ' frame 0 in place.
        If reflectortime > 2.1 Then
            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = False
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = False
        End If

        ' The cooldown counts 0.1 per frame. Past 8.1, about 82 frames, the reflector is ready
        ' again with the turn-on sound.
        If reflectortrue = False Then
            reflectorcooldown += 0.1

        End If

        If reflectorcooldown > 8.1 Then
            turnon.Play()
            reflectortrue = True
            reflectorcooldown = 0
        End If

        ' Later thresholds overwrite earlier ones, so the highest one passed wins. For example,
        ' reflectortime 1.05 passes 1.0 but not 1.1 and shows frame 11, so the bar drops one frame
        ' per 0.1 of shield time.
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

        ' The ship wraps vertically: above Y 20 it reappears at -9, and below -9 it reappears at
        ' 20.
        If Character.Y > 20 Then
            Character.Y = -9
        ElseIf Character.Y < -9 Then
            Character.Y = 20
        End If

        ' Enemies that pass X 22 re-enter at -25 and keep their health and speed.
        If enemy1.X > 22 Then
            enemy1.X = -25
        End If

        If enemy2.X > 22 Then
            enemy2.X = -25
        End If

        If enemy3.X > 22 Then
            enemy3.X = -25
        End If

        ' The ElseIf chain fires at most one shot per S push, into the first free slot from
        ' bullet1 to bullet5. Each shot starts 2 units left of the ship and uses one round from
        ' the clip.
        If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet1.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet1.X = Character.X - 2
            bullet1.Y = Character.Y
            bullet1.XVelocity = -100
            bulletcount += 1
            clip -= 1
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet2.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet2.X = Character.X - 2
            bullet2.Y = Character.Y
            bullet2.XVelocity = -100
            bulletcount += 1
            clip -= 1
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet3.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet3.X = Character.X - 2
            bullet3.Y = Character.Y
            bullet3.XVelocity = -100
            bulletcount += 1
            clip -= 1
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet4.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet4.X = Character.X - 2
            bullet4.Y = Character.Y
            bullet4.XVelocity = -100
            bulletcount += 1
            clip -= 1
        ElseIf tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.S) And bullet5.X > 8 And cliploaded = True Then
            lazer.Play()
            bullet5.X = Character.X - 2
            bullet5.Y = Character.Y
            bullet5.XVelocity = -100
            bulletcount += 1
            clip -= 1
        End If

        ' A manual reload empties the clip at once. If a reload is already running, its counter
        ' carries on rather than starting over.
        If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.R) Then
            reload.Play()
            cliploaded = False
            clip = 0
        End If

        'Clip Check
        If clip = 0 Then
            ' Emptying the clip by firing also unloads it, which starts the same timed reload as
            ' pushing R.
            cliploaded = False
        End If

        ' The counter is still 0 only on the first unloaded frame, so the empty-clip sound plays
        ' once per reload.
        If reloadcounter = 0 And cliploaded = False Then
            clipemty.Play()
        End If

        If cliploaded = False Then
            reloadcounter += 0.1
        End If

        ' About 50 frames after unloading, the clip refills to 5 and the counter resets for the
        ' next reload.
        If reloadcounter >= 5 Then
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0
        End If

        ' Copies clip straight into the ammo bar's frame, from 5 down to 0.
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

        ' Calculate Distance

        distance11 = Math.Sqrt((missle1.X - enemy1.X) * (missle1.X - enemy1.X) + (missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y))
        ' With distance11 above, these are plain Pythagorean distances recomputed every frame. For
        ' example, a missile 3 units across and 4 up from an enemy is 5 away. They are computed
        ' even when missiles are parked or rockets are off.
        distance12 = Math.Sqrt((missle1.X - enemy2.X) * (missle1.X - enemy2.X) + (missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y))
        distance13 = Math.Sqrt((missle1.X - enemy3.X) * (missle1.X - enemy3.X) + (missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y))
        distance21 = Math.Sqrt((missle2.X - enemy1.X) * (missle2.X - enemy1.X) + (missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y))
        distance22 = Math.Sqrt((missle2.X - enemy2.X) * (missle2.X - enemy2.X) + (missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y))
        distance23 = Math.Sqrt((missle2.X - enemy3.X) * (missle2.X - enemy3.X) + (missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y))

        ' All missile launching, steering, collision and missile-explosion damage runs only while
        ' globalVariables.rocketson is True.
        If globalVariables.rocketson = True Then

            ' D launches both missiles only when both are parked beyond X 11: one just above the
            ' ship and one just below, both starting 1 unit to its left.
            If tool.isKeyPushed(Microsoft.Xna.Framework.Input.Keys.D) = True And missle1.X > 11 And missle2.X > 11 Then
                misslefired.Play()
                missle1.X = Character.X - 1
                missle1.Y = Character.Y + 1

                missle2.X = Character.X - 1
                missle2.Y = Character.Y - 1

                ' The missiles start with whatever X velocity they had, zero after parking, and
                ' speed up leftwards by 20 units per second each second.
                missle1.XAcceleration = -20
                missle2.XAcceleration = -20
                misslecheck = True
                seekingtarget1 = True
                seekingtarget2 = True

            End If

            ' Each missile locks once per launch onto the enemy whose distance from it is strictly
            ' greater than the other two, and only if that enemy's X is below 4. A tie, or an
            ' enemy at X 4 or more, leaves the lock open. The test then repeats on later frames
            ' until seekingtarget1 is cleared.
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

            ' Keeps the two missiles on different targets by bumping target1. Both on 2 sends
            ' missile 1 after enemy 3; both on 3 gives 4, which matches no steering test. Both at
            ' 0 gives target1 = 1.
            If target1 = target2 Then
                target1 += 1
            End If

            ' Steering only sets vertical speed to 8 towards the target's Y; an exactly equal Y
            ' leaves the last vertical speed in place. Horizontal motion stays under the launch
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

            If target1 = 3 And missle1.Y > enemy3.Y Then
                missle1.YVelocity = -8
            End If

            ' missle 2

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

            ' On a hit, the missile's explosion starts where the missile was, and the missile is
            ' parked with all motion cleared. The enemy takes damage later, when the explosion
            ' sprite overlaps it.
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

            ' Ends the missile explosion once its animation passes frame 5, parking it and
            ' rewinding it for the next launch.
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

            ' A missile reaching X -22 counts as a miss: it resets the kill multiplier and parks
            ' the missile.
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

            ' The explosion damages every enemy it overlaps, on every frame it overlaps, for as
            ' long as it animates. It also re-parks that missile and clears its target.
            If missleexplosion1.CollideAgainst(enemy1) Then
                enemy1health -= playerdmg
                enemyhit1 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0

            End If

            If missleexplosion1.CollideAgainst(enemy2) Then
                enemy2health -= playerdmg
                enemyhit2 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy3) Then
                enemy3health -= playerdmg
                enemyhit3 = True
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy1) Then
                enemy1health -= playerdmg
                enemyhit1 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If

            If missleexplosion2.CollideAgainst(enemy2) Then
                enemy2health -= playerdmg
                enemyhit2 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy3) Then
                enemy3health -= playerdmg
                enemyhit3 = True
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0

            End If
        End If

        ' A player shot past X -23 is a miss. It resets the multiplier, so the display shows 1,
        ' and the shot is parked at 58 so it is free again.
        If bullet1.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet1.XVelocity = 0

            bullet1.X = 58
            bulletcount -= 1
        End If
        If bullet2.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet2.XVelocity = 0

            bullet2.X = 58
            bulletcount -= 1
        End If
        If bullet3.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet3.XVelocity = 0
            bullet3.X = 58
            bulletcount -= 1
        End If
        If bullet4.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet4.XVelocity = 0

            bullet4.X = 58
            bulletcount -= 1
        End If
        If bullet5.X < -23 Then
            multiplier = 0
            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            bullet5.XVelocity = 0

            bullet5.X = 58
            bulletcount -= 1
        End If

        ' Each player shot that touches an enemy deals playerdmg, asks for that enemy's damage
        ' text, and is parked at 58, which returns it to the pool.
        If bullet1.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount -= 1
        End If

        If bullet1.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            bullet1.X = 58
            bullet1.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet1.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            bullet1.X = 58
            bullet1.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet2.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            bullet2.X = 58
            bullet2.XVelocity = 0


            bulletcount -= 1
        End If

        If bullet2.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            bullet2.X = 58
            bullet2.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet2.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            bullet2.X = 58
            bullet2.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet3.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            bullet3.X = 58
            bullet3.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet3.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            bullet3.X = 58
            bullet3.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet3.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            bullet3.X = 58
            bullet3.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet4.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            bullet4.X = 58
            bullet4.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet4.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            bullet4.X = 58
            bullet4.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet4.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            bullet4.X = 58
            bullet4.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet5.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            bullet5.X = 58
            bullet5.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet5.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            bullet5.X = 58
            bullet5.XVelocity = 0

            bulletcount -= 1
        End If

        If bullet5.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount -= 1
        End If

        ' Enemy shots hurt enemies too, for example after a reflector has turned them back. They
        ' are parked without touching bulletcount.
        If bullet7.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            bullet7.X = 58
            bullet7.XVelocity = 0

        End If

        If bullet7.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True

            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet7.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True

            bullet7.X = 58
            bullet7.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True

            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True

            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet8.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True

            bullet8.X = 58
            bullet8.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy1) Then
            enemy1health -= playerdmg
            enemyhit1 = True

            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy2) Then
            enemy2health -= playerdmg
            enemyhit2 = True

            bullet9.X = 58
            bullet9.XVelocity = 0
        End If

        If bullet9.CollideAgainst(enemy3) Then
            enemy3health -= playerdmg
            enemyhit3 = True

            bullet9.X = 58
            bullet9.XVelocity = 0
        End If


        ' Armor softens enemy hits. With armor 0 a hit costs 1 health, with armor 5 it costs 0.5,
        ' and with armor 10 it costs about 0.333.
        enemydmg = 1 / ((globalVariables.armor * 0.2) + 1)

        ' The exact enemydmg is subtracted before it is rounded to one decimal for the text. A
        ' second hit later in the same frame therefore subtracts the rounded value, 0.3 instead of
        ' 0.333 with armor 10.
        If bullet7.CollideAgainst(Character) Then

            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)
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
            enemydmg = Math.Round(enemydmg, 1)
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
            enemydmg = Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True

            bullet9.X = 50
        End If

        ' The damage text over the ship lasts until the counter passes 5, about 50 frames, then is
        ' parked at X 50.
        If playerhitcheck = True Then
            playerhitcounter += 0.1
        End If

        If playerhitcounter > 5 Then
            playerhitcheck = False
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0


        End If

        ' Ramming an enemy reverses the ship's vertical speed and adds 1 (2 for enemy3), so a ship
        ' moving at 10 bounces to -9. That result is saved for the enemy's knock-back.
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

        ' While knocked, the enemy moves opposite to the ship's bounce; -9 gives it 9.1. It also
        ' loses 0.1 of its X speed each frame and spins.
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


        ' A knocked enemy that leaves Y -11 to 11 takes damage, which with health 1 kills it, and
        ' its knock-back ends.
        If enemy1.Y > 11 Or enemy1.Y < -11 Then
            enemy1health -= playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True

        End If

        If enemy2.Y > 11 Or enemy2.Y < -11 Then
            enemy2health -= playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True

        End If

        If enemy3.Y > 11 Or enemy3.Y < -11 Then
            enemy3health -= playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True


        End If

        ' This runs every frame an enemy is not knocked, so its X speed is redrawn from 5 to 10
        ' each frame, its vertical speed and spin are cleared, and its rotation is set to a fixed
        ' angle.
        If Collisionenemy1 = False Then
            enemy1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy1.RotationZVelocity = 0
            enemy1.YVelocity = 0
            enemy1.RotationZ = 4.713185
        End If

        If Collisionenemy2 = False Then
            enemy2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy2.RotationZVelocity = 0
            enemy2.YVelocity = 0
            enemy2.RotationZ = 4.713185
        End If

        If Collisionenemy3 = False Then
            enemy3.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy3.RotationZVelocity = 0
            enemy3.YVelocity = 0
            enemy3.RotationZ = 4.713185
        End If

        ' When the ship overlaps an enemy that has not passed X 8, the ship is pushed 1 unit
        ' further away vertically each frame; an exactly equal Y gets no push.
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

        ' Each enemy pair is tested both ways, so both enemies in a collision take damage and
        ' explode.
        If enemy1.CollideAgainst(enemy2) Then
            Death.Play()
            enemy1health -= playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True
        End If

        If enemy1.CollideAgainst(enemy3) Then
            enemy1health -= playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = True
        End If

        If enemy2.CollideAgainst(enemy1) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True
        End If

        If enemy2.CollideAgainst(enemy3) Then
            enemy2health -= playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = True
        End If

        If enemy3.CollideAgainst(enemy1) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True
        End If

        If enemy3.CollideAgainst(enemy2) Then
            enemy3health -= playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = True
        End If

        ' A reflected enemy shot is moved 2 units left of the shield and its X speed is flipped,
        ' so 20 becomes -20 and the shot now travels towards the enemies.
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

        ' Places the damage text on the enemy and sends it upwards, then clears the request flag
        ' and starts this enemy's display counter.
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
            enemy1hitcounter += 0.1

        End If

        If enemy2counterstr = True Then
            enemy2hitcounter += 0.1

        End If

        If enemy3counterstr = True Then
            enemy3hitcounter += 0.1

        End If

        ' After about 20 frames the damage text is parked at X 50 and stopped. A hit that comes
        ' while it shows moves the text but does not restart the counter.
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

        ' A kill resets health to 1, saves the explosion spot, counts the kill, and raises the
        ' multiplier before scoring, so the first kill in a streak uses 1.1. The enemy then
        ' re-enters at X -25 at a random whole Y from -7 to 10.
        If enemy1health <= 0 Then
            enemy1health = 1
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = True
            globalVariables.killcount += 1
            multiplier += 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score += addedscore

            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            scoretext.DisplayText = globalVariables.score

            enemyexplosioncheck1 = True
            enemy1.X = -25
            enemy1.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy2health <= 0 Then
            enemy2health = 1
            Death.Play()
            explosionX2 = enemy2.X
            explosionY2 = enemy2.Y
            enemy2.Animate = True
            globalVariables.killcount += 1
            multiplier += 1

            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score += addedscore

            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            scoretext.DisplayText = globalVariables.score

            enemyexplosioncheck2 = True
            enemy2.X = -25
            enemy2.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)

        End If

        If enemy3health <= 0 Then
            enemy3health = 1
            Death.Play()
            explosionX3 = enemy3.X
            explosionY3 = enemy3.Y
            enemy3.Animate = True
            globalVariables.killcount += 1
            multiplier += 1

            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score += addedscore

            multipliertext.DisplayText = ((multiplier * 0.1) + 1)
            scoretext.DisplayText = globalVariables.score

            enemyexplosioncheck3 = True
            enemy3.X = -25
            enemy3.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        ' Player shots cancel enemy shots they touch, parking the enemy shot at X 50 while the
        ' player shot flies on.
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

        ' Keeps each active explosion at its saved position, animating, until it reaches frame 6.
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
            explosioncounter1 += 0.1

        End If

        If enemyexplosioncheck2 = True Then
            explosioncounter2 += 0.1

        End If

        If enemyexplosioncheck3 = True Then
            explosioncounter3 += 0.1

        End If

        ' At frame 6 the explosion is hidden, rewound and stopped, ready for the next kill of that
        ' enemy.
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

        ' Each test overwrites the last, so the lowest threshold still at or above health wins.
        ' Health 6.5 shows frame 7 and 0.5 shows frame 1; above 10 none match and the frame stays
        ' as it was.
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


        ' Background pieces that pass X 22 restart at a random whole X from -35 to -26, so they do
        ' not arrive in lockstep.
        If galaxy1.X > 22 Then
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

        ' With a fresh threshold each frame, a clock X of 9 or more always passes. At 7 only
        ' thresholds 5 and 6 pass, a chance of 2 in 5 per frame.
        firethreshold1 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold2 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold3 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)

        ' An enemy may fire only while between X -20 and 0 and while its own shot is free. The
        ' shot starts 2 units to the enemy's right and travels towards the ship at 20.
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

        ' Enemy shots moving left, as after a reflection, are parked at X 30 once past -30. Shots
        ' moving right become free again once past X 20.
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

        ' Restarts the firing clock after it passes 10.
        If timer.X > 10 Then
            timer.X = 0
        End If

        ' Winning at 200 score pays half the score as cash and unlocks level 2 without lowering a
        ' higher level. It then removes the scene, the texts and the main sprites before switching
        ' screens.
        If globalVariables.score >= 200 Then

            globalVariables.cash += globalVariables.score / 2
            If globalVariables.level <= 1 Then
                globalVariables.level = 2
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
            FlatRedBall.SpriteManager.RemoveSprite(bullet1)
            FlatRedBall.SpriteManager.RemoveSprite(bullet2)
            FlatRedBall.SpriteManager.RemoveSprite(bullet3)
            FlatRedBall.SpriteManager.RemoveSprite(bullet4)
            FlatRedBall.SpriteManager.RemoveSprite(bullet5)
            FlatRedBall.SpriteManager.RemoveSprite(bullet7)
            FlatRedBall.SpriteManager.RemoveSprite(bullet8)
            FlatRedBall.SpriteManager.RemoveSprite(bullet9)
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

            ' MoveToScreen marks this screen's activity as finished. The loss check below and
            ' later frames read that, so the teardown does not run twice.
            MoveToScreen(GetType(gameResults).FullName)
        End If

        ' A loss also pays half the score as cash but leaves the level unchanged. A frame that
        ' already won does not run it.
        If health <= 0 And Not IsActivityFinished Then
            levelfail.Play()
            globalVariables.cash += globalVariables.score / 2
            FlatRedBall.SpriteManager.RemoveScene(levelScene, True)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext1)
            FlatRedBall.Graphics.TextManager.RemoveText(multiplierX)
            FlatRedBall.Graphics.TextManager.RemoveText(multipliertext)
            FlatRedBall.Graphics.TextManager.RemoveText(playingsong)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy1dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy2dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy3dmg)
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
            FlatRedBall.SpriteManager.RemoveSprite(bullet1)
            FlatRedBall.SpriteManager.RemoveSprite(bullet2)
            FlatRedBall.SpriteManager.RemoveSprite(bullet3)
            FlatRedBall.SpriteManager.RemoveSprite(bullet4)
            FlatRedBall.SpriteManager.RemoveSprite(bullet5)
            FlatRedBall.SpriteManager.RemoveSprite(bullet7)
            FlatRedBall.SpriteManager.RemoveSprite(bullet8)
            FlatRedBall.SpriteManager.RemoveSprite(bullet9)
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
    Private Sub CustomDestroy()

    End Sub

    ''' <summary>
    ''' Called by LoadStaticContent after the content manager check; it does nothing here.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)

    End Sub

    #End Region

End Class
