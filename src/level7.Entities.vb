' Holds the per-instance state of the level7 screen, a partial class deriving from Screen:
' FlatRedBall sprites and text objects, XNA sound effects and songs, a scene, and Integer, Double
' and Boolean fields. All fields are Private, so only code inside level7 can reach them. Fields
' without an initializer start at their defaults: numbers at zero, Booleans at False, and object
' references at Nothing. Code that uses a sprite, text, sound or song field therefore has to
' assign it first.
Partial Public Class level7
    Inherits Screen

#Region "Entities"

    'Yo be all here
    Private Character As FlatRedBall.Sprite
    Private extraship As FlatRedBall.Sprite
    Private reflector As FlatRedBall.Sprite
    ''' <summary>
    ''' Sprite fields hold only references and are Nothing until assigned, so touching a member such
    ''' as X or Visible on an unassigned one throws a NullReferenceException.
    ''' </summary>
    Private bullet1 As FlatRedBall.Sprite
    Private bullet2 As FlatRedBall.Sprite
    Private bullet3 As FlatRedBall.Sprite
    Private bullet4 As FlatRedBall.Sprite
    Private bullet5 As FlatRedBall.Sprite
    Private bullet7 As FlatRedBall.Sprite
    Private bullet8 As FlatRedBall.Sprite
    Private bullet9 As FlatRedBall.Sprite
    Private bullet10 As FlatRedBall.Sprite
    Private bullet11 As FlatRedBall.Sprite
    Private missle1 As FlatRedBall.Sprite
    Private missle2 As FlatRedBall.Sprite
    Private enemy1 As FlatRedBall.Sprite
    Private enemy2 As FlatRedBall.Sprite
    Private enemy3 As FlatRedBall.Sprite
    Private enemy4 As FlatRedBall.Sprite
    Private enemy5 As FlatRedBall.Sprite
    Private enemyexplosion1 As FlatRedBall.Sprite
    Private enemyexplosion2 As FlatRedBall.Sprite
    Private enemyexplosion3 As FlatRedBall.Sprite
    Private enemyexplosion4 As FlatRedBall.Sprite
    Private enemyexplosion5 As FlatRedBall.Sprite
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
    ''' The firethreshold fields are Integers and hold whole numbers only. Where a Double is
    ''' assigned to one through implicit conversion, VB rounds half to even, so 2.5 becomes 2 and
    ''' 3.5 becomes 4.
    ''' </summary>
    Private firethreshold1 As Integer
    Private firethreshold2 As Integer
    Private firethreshold3 As Integer
    Private firethreshold4 As Integer
    Private firethreshold5 As Integer
    Private addedscore As Integer
    Private songchoice As Integer
    ''' <summary>
    ''' The trailing As Integer applies to both names, so target1 and target2 are both Integers
    ''' starting at 0.
    ''' </summary>
    Private target1, target2 As Integer
    Private enemy1health As Integer
    Private enemy2health As Integer
    Private enemy3health As Integer
    Private enemy4health As Integer
    Private enemy5health As Integer
    ''' <summary>
    ''' playerdmg is an Integer while enemydmg is a Double, so arithmetic that mixes the two is
    ''' carried out in Double.
    ''' </summary>
    Private playerdmg As Integer
    Private bulletcount As Integer
    Private characterspeed As Integer
    Private clip As Integer
    ''' <summary>
    ''' These Boolean flags all begin False for each new instance.
    ''' </summary>
    Private enemyexplosioncheck1 As Boolean
    Private enemyexplosioncheck2 As Boolean
    Private enemyexplosioncheck3 As Boolean
    Private enemyexplosioncheck4 As Boolean
    Private enemyexplosioncheck5 As Boolean
    Private songstart As Boolean
    Private reflectorpower As Boolean
    Private reflectortrue As Boolean
    Private Collisionenemy1 As Boolean
    Private Collisionenemy2 As Boolean
    Private Collisionenemy3 As Boolean
    Private collisionenemy4 As Boolean
    Private collisionenemy5 As Boolean
    Private misslecheck As Boolean
    Private seekingtarget1 As Boolean
    Private seekingtarget2 As Boolean
    Private misslecountcheck1 As Boolean
    Private misslecountcheck2 As Boolean
    Private enemyhit1 As Boolean
    Private enemyhit2 As Boolean
    Private enemyhit3 As Boolean
    Private enemyhit4 As Boolean
    Private enemyhit5 As Boolean
    Private enemy1counterstr As Boolean
    Private enemy2counterstr As Boolean
    Private enemy3counterstr As Boolean
    Private enemy4counterstr As Boolean
    Private enemy5counterstr As Boolean
    Private playerhitcheck As Boolean
    Private cliploaded As Boolean
    ''' <summary>
    ''' health is a Double, unlike the Integer fields enemy1health through enemy5health, so it can
    ''' hold fractional amounts such as 97.5.
    ''' </summary>
    Private health As Double
    Private explosioncounter1 As Double
    Private explosioncounter2 As Double
    Private explosioncounter3 As Double
    Private explosioncounter4 As Double
    Private explosioncounter5 As Double
    Private explosionX1 As Double
    Private explosionX2 As Double
    Private explosionX3 As Double
    Private explosionX4 As Double
    Private explosionX5 As Double
    Private explosionY1 As Double
    Private explosionY2 As Double
    Private explosionY3 As Double
    Private explosionY4 As Double
    Private explosionY5 As Double
    Private collisionvelocity1 As Double
    Private collisionvelocity2 As Double
    Private collisionvelocity3 As Double
    Private collisionvelocity4 As Double
    Private collisionvelocity5 As Double
    Private songlabledowntime As Double
    Private reflectortime As Double
    Private reflectorcooldown As Double
    Private multiplier As Double
    Private distance11 As Double
    Private distance12 As Double
    Private distance13 As Double
    Private distance14 As Double
    Private distance15 As Double
    Private distance21 As Double
    Private distance22 As Double
    Private distance23 As Double
    Private distance24 As Double
    Private distance25 As Double
    Private missleexplosioncount1 As Double
    Private missleexplosioncount2 As Double
    Private shipspeed As Double
    Private shipmaxspeed As Double
    Private enemy1hitcounter As Double
    Private enemy2hitcounter As Double
    Private enemy3hitcounter As Double
    Private enemy4hitcounter As Double
    Private enemy5hitcounter As Double
    Private enemydmg As Double
    Private playerhitcounter As Double
    Private reloadcounter As Double
    ''' <summary>
    ''' levelScene starts as Nothing, like the other object references, and is usable only after
    ''' assignment.
    ''' </summary>
    Private levelScene As FlatRedBall.Scene

    ''' <summary>
    ''' tool is created during field initialization of each level7 instance, before the constructor
    ''' body runs. It is not Nothing from construction onward unless it is reassigned.
    ''' </summary>
    Private tool As tools = New tools
    ''' <summary>
    ''' A VB declarator list applies the trailing As to every name, so all three of these fields are
    ''' Text objects.
    ''' </summary>
    Private scoretext, scoretext1, multipliertext As FlatRedBall.Graphics.Text
    Private multiplierX, playingsong As FlatRedBall.Graphics.Text
    Private addedscoretext As FlatRedBall.Graphics.Text
    Private enemy1dmg As FlatRedBall.Graphics.Text
    Private enemy2dmg As FlatRedBall.Graphics.Text
    Private enemy3dmg As FlatRedBall.Graphics.Text
    Private enemy4dmg As FlatRedBall.Graphics.Text
    Private enemy5dmg As FlatRedBall.Graphics.Text
    Private playerdmgtxt As FlatRedBall.Graphics.Text
    Private speeddisplaytxt As FlatRedBall.Graphics.Text
    Private speedtxt As FlatRedBall.Graphics.Text
    ''' <summary>
    ''' Each SoundEffect stays Nothing until loaded. Calling Play on a loaded effect starts an
    ''' independent playback, so repeated calls can overlap.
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
    ''' Songs are played through XNA's MediaPlayer, which plays one song at a time, so starting one
    ''' song replaces whatever is playing.
    ''' </summary>
    Private choir As Microsoft.Xna.Framework.Media.Song
    Private ofstarsandmadness As Microsoft.Xna.Framework.Media.Song
    ''' <summary>
    ''' stars(60) allocates an array of 61 slots, indexed 0 through 60. The array exists as soon as
    ''' the instance is created, but every slot holds Nothing until a sprite is stored in it.
    ''' </summary>
    Private stars(60) As FlatRedBall.Sprite
    ''' <summary>
    ''' s is an Integer that starts at 0 for each instance.
    ''' </summary>
    Private s As Integer
    ''' <summary>
    ''' ssSpeed begins at 2 for each new instance, unlike the other numeric fields, which start at
    ''' 0.
    ''' </summary>
    Private ssSpeed As Integer = 2
    ''' <summary>
    ''' Shared makes this a single flag for the whole level7 type rather than one per instance. A
    ''' value set through one instance is seen by every later instance, and it starts False once per
    ''' program run.
    ''' </summary>
    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#End Region

End Class
