' Drives one playable level as a FlatRedBall screen, split across two partial class files that
' share every field declared here. Initialize loads static content, runs PostInitialize and the
' base screen setup, and when asked calls AddToManagers, which ends in CustomInitialize to build
' the level. Each frame, Activity runs the base screen first and then CustomActivity until the
' screen has finished. Destroy runs the base teardown before CustomDestroy. The fields hold the
' sprites, texts, sounds, counters and flags that CustomInitialize creates and CustomActivity
' reads and updates frame after frame.
#Region "File Description"
#End Region

#Region "Using Statements"
Imports Microsoft.VisualBasic
Imports FlatRedBall
Imports FlatRedBall.Graphics
Imports FlatRedBall.Instructions
Imports FlatRedBall.Math.Geometry
Imports FlatRedBall.Screens
#End Region

Partial Public Class level5
    Inherits FlatRedBall.Screens.Screen

#Region "Fields"
    ''' <summary>
    ''' Sprites filled by CustomInitialize through tool.loadSprite. The level hides a sprite by
    ''' moving it off screen, to X of 30, 50, 58 or 60, rather than removing it. The firing and
    ''' reuse tests in CustomActivity depend on those parked positions.
    ''' </summary>
    Private Character As FlatRedBall.Sprite
    Private extraship As FlatRedBall.Sprite
    Private reflector As FlatRedBall.Sprite
    Private bullet1 As FlatRedBall.Sprite
    Private bullet2 As FlatRedBall.Sprite
    Private bullet3 As FlatRedBall.Sprite
    Private bullet4 As FlatRedBall.Sprite
    Private bullet5 As FlatRedBall.Sprite
    Private bullet7 As FlatRedBall.Sprite
    Private bullet8 As FlatRedBall.Sprite
    Private bullet9 As FlatRedBall.Sprite
    Private bullet10 As FlatRedBall.Sprite
    Private missle1 As FlatRedBall.Sprite
    Private missle2 As FlatRedBall.Sprite
    Private enemy1 As FlatRedBall.Sprite
    Private enemy2 As FlatRedBall.Sprite
    Private enemy3 As FlatRedBall.Sprite
    Private enemy4 As FlatRedBall.Sprite
    Private enemyexplosion1 As FlatRedBall.Sprite
    Private enemyexplosion2 As FlatRedBall.Sprite
    Private enemyexplosion3 As FlatRedBall.Sprite
    Private enemyexplosion4 As FlatRedBall.Sprite
    Private missleexplosion1 As FlatRedBall.Sprite
    Private missleexplosion2 As FlatRedBall.Sprite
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
    Private timer As FlatRedBall.Sprite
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
    Private reflectorbar As FlatRedBall.Sprite
    Private ammobar As FlatRedBall.Sprite
    Private uibg As FlatRedBall.Sprite
    Private rocketlauncher As FlatRedBall.Sprite
    ''' <summary>
    ''' Random thresholds redrawn on every CustomActivity call, each from 5 to 9. The timer sprite's
    ''' X must pass the matching threshold before enemies 1 to 4 may fire.
    ''' </summary>
    Private firethreshold1 As Integer
    Private firethreshold2 As Integer
    Private firethreshold3 As Integer
    Private firethreshold4 As Integer
    Private addedscore As Integer
    Private songchoice As Integer
    ''' <summary>
    ''' Index 1 to 4 of the enemy each missile steers toward, or 0 when that missile has no target.
    ''' </summary>
    Private target1 As Integer
    Private target2 As Integer
    ''' <summary>
    ''' Enemy hit points start at 5 and are reset to 5 on each kill. Every hit subtracts playerdmg.
    ''' </summary>
    Private enemy1health As Integer
    Private enemy2health As Integer
    Private enemy3health As Integer
    Private enemy4health As Integer
    Private playerdmg As Integer
    Private bulletcount As Integer
    Private characterspeed As Integer
    Private clip As Integer
    ''' <summary>
    ''' While one of these is True, the matching explosion sprite is shown and animated at the
    ''' stored kill position until its frame index reaches 6.
    ''' </summary>
    Private enemyexplosioncheck1 As Boolean
    Private enemyexplosioncheck2 As Boolean
    Private enemyexplosioncheck3 As Boolean
    Private enemyexplosioncheck4 As Boolean
    Private songstart As Boolean
    Private reflectorpower As Boolean
    Private reflectortrue As Boolean
    ''' <summary>
    ''' Set when the player rams that enemy. While True the enemy keeps its bounce velocity and
    ''' spin. While False its horizontal speed is redrawn every frame.
    ''' </summary>
    Private Collisionenemy1 As Boolean
    Private Collisionenemy2 As Boolean
    Private Collisionenemy3 As Boolean
    Private collisionenemy4 As Boolean
    Private misslecheck As Boolean
    Private seekingtarget1 As Boolean
    Private seekingtarget2 As Boolean
    Private misslecountcheck1 As Boolean
    Private misslecountcheck2 As Boolean
    ''' <summary>
    ''' One-frame signals set by any damage to an enemy and cleared by the popup code. The
    ''' counterstr flags below then time how long each damage popup stays up.
    ''' </summary>
    Private enemyhit1 As Boolean
    Private enemyhit2 As Boolean
    Private enemyhit3 As Boolean
    Private enemyhit4 As Boolean
    Private enemy1counterstr As Boolean
    Private enemy2counterstr As Boolean
    Private enemy3counterstr As Boolean
    Private enemy4counterstr As Boolean
    Private playerhitcheck As Boolean
    Private cliploaded As Boolean
    ''' <summary>
    ''' Starts at 10 and drives both the health bar frame and the failure branch at 0 or below. It
    ''' is a Double because enemy damage is fractional once armor is above 0.
    ''' </summary>
    Private health As Double
    ''' <summary>
    ''' Each timer in this class, whether for explosions, the reflector, reloading, hit popups or
    ''' the song label, adds 0.1 per CustomActivity call. Their limits therefore count calls, not
    ''' seconds: a limit of 5 is passed after about 50 calls.
    ''' </summary>
    Private explosioncounter1 As Double
    Private explosioncounter2 As Double
    Private explosioncounter3 As Double
    Private explosioncounter4 As Double
    Private explosionX1 As Double
    Private explosionX2 As Double
    Private explosionX3 As Double
    Private explosionX4 As Double
    Private explosionY1 As Double
    Private explosionY2 As Double
    Private explosionY3 As Double
    Private explosionY4 As Double
    Private collisionvelocity1 As Double
    Private collisionvelocity2 As Double
    Private collisionvelocity3 As Double
    Private collisionvelocity4 As Double
    Private songlabledowntime As Double
    Private reflectortime As Double
    Private reflectorcooldown As Double
    Private multiplier As Double
    ''' <summary>
    ''' distanceMN is the straight-line distance from missile M to enemy N, recomputed each frame.
    ''' The missile target choice reads them.
    ''' </summary>
    Private distance11 As Double
    Private distance12 As Double
    Private distance13 As Double
    Private distance14 As Double
    Private distance21 As Double
    Private distance22 As Double
    Private distance23 As Double
    Private distance24 As Double
    Private missleexplosioncount1 As Double
    Private missleexplosioncount2 As Double
    Private shipspeed As Double
    Private shipmaxspeed As Double
    Private enemy1hitcounter As Double
    Private enemy2hitcounter As Double
    Private enemy3hitcounter As Double
    Private enemy4hitcounter As Double
    Private enemydmg As Double
    Private playerhitcounter As Double
    Private reloadcounter As Double
    Private levelScene As FlatRedBall.Scene
    ''' <summary>
    ''' Loads the scene, sprites and texts and answers key queries for both partial files.
    ''' </summary>
    Private tool As tools = New tools()
    Private scoretext As FlatRedBall.Graphics.Text
    Private scoretext1 As FlatRedBall.Graphics.Text
    Private multipliertext As FlatRedBall.Graphics.Text
    Private multiplierX As FlatRedBall.Graphics.Text
    Private playingsong As FlatRedBall.Graphics.Text
    Private addedscoretext As FlatRedBall.Graphics.Text
    Private enemy1dmg As FlatRedBall.Graphics.Text
    Private enemy2dmg As FlatRedBall.Graphics.Text
    Private enemy3dmg As FlatRedBall.Graphics.Text
    Private enemy4dmg As FlatRedBall.Graphics.Text
    Private playerdmgtxt As FlatRedBall.Graphics.Text
    Private speeddisplaytxt As FlatRedBall.Graphics.Text
    Private speedtxt As FlatRedBall.Graphics.Text
    ''' <summary>
    ''' Sound effects loaded once in CustomInitialize and played as events happen.
    ''' </summary>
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
    ''' <summary>
    ''' Songs played through MediaPlayer. They are loaded with this screen's content manager name.
    ''' </summary>
    Private choir As Microsoft.Xna.Framework.Media.Song
    Private ofstarsandmadness As Microsoft.Xna.Framework.Media.Song
    ''' <summary>
    ''' Declares indices 0 to 60, but CustomInitialize and CustomActivity use only 1 to 60, so index
    ''' 0 stays Nothing.
    ''' </summary>
    Private stars(60) As Sprite
    Private s As Integer
    Private ssSpeed As Integer = 2


    ''' <summary>
    ''' Shared by every instance of the class. Once static content has been loaded through the
    ''' global content manager, any later load under another manager name throws.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False
#End Region

#Region "Methods"

    ''' <summary>
    ''' The base Screen receives "level5" as its content manager name. That value is the
    ''' ContentManagerName that Initialize and CustomInitialize pass on when loading.
    ''' </summary>
    Public Sub New()
        MyBase.New("level5")
    End Sub

    ''' <summary>
    ''' Static content loads first, then PostInitialize, then the base screen. CustomInitialize runs
    ''' only through AddToManagers, so with shouldAddToManagers False none of the level's sprites are
    ''' loaded.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)
        LoadStaticContent(ContentManagerName)
        PostInitialize
        MyBase.Initialize(shouldAddToManagers)
        If (shouldAddToManagers = true) Then
            AddToManagers
        End If
    End Sub

    ''' <summary>
    ''' The base registration runs first, then the empty bottom-up hook, and CustomInitialize last.
    ''' This order means the level's content is created only after the screen itself is added to the
    ''' managers.
    ''' </summary>
    Public Overrides Sub AddToManagers()
        MyBase.AddToManagers
        AddToManagersBottomUp
        CustomInitialize
    End Sub

    ''' <summary>
    ''' The pause test has an empty body, so pausing changes nothing here. Base Activity runs first.
    ''' CustomActivity is skipped once IsActivityFinished is set, which MoveToScreen does when the
    ''' win or failure branch leaves the level.
    ''' </summary>
    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)
        If (Not Me.IsPaused) Then

        End If
        MyBase.Activity(firstTimeCalled)
        If (Not Me.IsActivityFinished) Then
            CustomActivity(firstTimeCalled)
        End If
    End Sub

    ''' <summary>
    ''' Base teardown runs before CustomDestroy, which is empty. The level's sprites and texts are
    ''' removed by the end branches of CustomActivity, not here.
    ''' </summary>
    Public Overrides Sub Destroy()
        MyBase.Destroy
        CustomDestroy
    End Sub

    ''' <summary>
    ''' Saves ShapeManager.SuppressAddingOnVisibilityTrue, sets it to True and restores the saved
    ''' value straight away. With nothing in between, the flag ends as it started.
    ''' </summary>
    Public Overridable Sub PostInitialize()
        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = true
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
    End Sub

    ''' <summary>
    ''' Empty overridable hook called by AddToManagers between the base registration and
    ''' CustomInitialize.
    ''' </summary>
    Public Overridable Sub AddToManagersBottomUp()
    End Sub

    ''' <summary>
    ''' Empty overridable method; calling it changes nothing.
    ''' </summary>
    Public Overridable Sub ConvertToManuallyUpdated()
    End Sub

    ''' <summary>
    ''' A load under the global content manager marks the type. After that, a load under any other
    ''' name throws before CustomLoadStaticContent runs. Loading first under a screen's own manager
    ''' and later under the global one is allowed. Example: a global load, then "level5", throws.
    ''' "level5" alone just runs CustomLoadStaticContent.
    ''' </summary>
    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)
        If (contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager) Then
            HasBeenLoadedWithGlobalContentManager = true
        ElseIf (HasBeenLoadedWithGlobalContentManager = true) Then
            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If
        CustomLoadStaticContent(contentManagerName)
    End Sub

    ''' <summary>
    ''' Returns Nothing for every name. The attribute points callers to GetFile, which also returns
    ''' Nothing.
    ''' </summary>
    <System.Obsolete("Use GetFile instead")>  _
    Public Shared Function GetStaticMember(ByVal memberName As String) As Object
        Return Nothing
    End Function

    Public Shared Function GetFile(ByVal memberName As String) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing for every name.
    ''' </summary>
    Private Function GetMember(ByVal memberName As String) As Object
        Return Nothing
    End Function
#End Region

End Class
