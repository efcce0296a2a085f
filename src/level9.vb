' Declares the private fields of the level9 partial class: sprites, integer and double counters,
' Boolean flags, on-screen texts, sound effects, songs and a star array. Because Dim inside a
' class makes a Private field, every part of level9 can read and write these, and no code outside
' the class can. Only tool and ssSpeed get values here. Every other reference field starts as
' Nothing, numeric fields as 0 and Boolean fields as False until code in the class assigns them.
Imports FlatRedBall
Imports Microsoft.Xna.Framework.Media
Imports Text = FlatRedBall.Graphics.Text

Partial Public Class level9
	
	'-- Sprites Variable 
	Dim Character As Sprite
	''' <summary>
	''' Each Sprite field is Nothing until it is assigned, so reading a member of one before then
	''' throws a NullReferenceException.
	''' </summary>
	Dim extraship as Sprite
	Dim reflector As Sprite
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
	Dim missle1 As Sprite
	Dim missle2 As Sprite

	Dim enemy1 As Sprite
	Dim enemy2 As Sprite
	Dim enemy3 As Sprite
	Dim enemy4 As Sprite
	Dim enemy5 As Sprite
	Dim enemyexplosion1 As Sprite
	Dim enemyexplosion2 As Sprite
	Dim enemyexplosion3 As Sprite
	Dim enemyexplosion4 As Sprite
	Dim enemyexplosion5 As Sprite
	Dim missleexplosion1 as Sprite
	Dim missleexplosion2 as Sprite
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

	Dim timer as Sprite
	Dim healthbar as Sprite
	Dim armor1 as Sprite
	Dim armor2 as Sprite
	Dim armor3 as Sprite
	Dim armor4 as Sprite
	Dim armor5 as Sprite
	Dim damage1 as Sprite
	Dim damage2 as Sprite
	Dim damage3 as Sprite
	Dim damage4 as Sprite
	Dim damage5 as Sprite
	Dim speed1 as Sprite
	Dim speed2 as Sprite
	Dim speed3 as Sprite
	Dim speed4 as Sprite
	Dim speed5 as Sprite

	Dim reflectorbar as Sprite
	Dim ammobar as Sprite
	Dim uibg as Sprite
	Dim rocketlauncher as Sprite

	'-- Variables ------
	
	Dim firethreshold1 as Integer
	''' <summary>
	''' Like every Integer field here without an initialiser, these thresholds start at 0 for each
	''' new level9 instance.
	''' </summary>
	Dim firethreshold2 as Integer
	Dim firethreshold3 as Integer
	Dim firethreshold4 as Integer
	Dim firethreshold5 as Integer
	Dim addedscore As Integer
	Dim songchoice As Integer
	
	Dim target1 As Integer
	Dim target2 As Integer
	Dim enemy1health As Integer
	Dim enemy2health As Integer
	Dim enemy3health As Integer
	Dim enemy4health As Integer
	Dim enemy5health As Integer
	Dim playerdmg As Integer

	Dim bulletcount As Integer

	Dim characterspeed As Integer
	Dim clip As Integer
	
	Dim enemyexplosioncheck1 As Boolean
	Dim enemyexplosioncheck2 As Boolean
	Dim enemyexplosioncheck3 As Boolean
	Dim enemyexplosioncheck4 As Boolean
	Dim enemyexplosioncheck5 As Boolean
	Dim songstart As Boolean
	Dim reflectorpower As Boolean
	Dim reflectortrue As Boolean
	Dim Collisionenemy1 As Boolean
	Dim Collisionenemy2 As Boolean
	Dim Collisionenemy3 As Boolean
	Dim collisionenemy4 As Boolean
	Dim collisionenemy5 As Boolean
	Dim misslecheck As Boolean
	Dim seekingtarget1 as Boolean
	Dim seekingtarget2 as Boolean
	Dim misslecountcheck1 as Boolean
	Dim misslecountcheck2 as Boolean
	Dim enemyhit1 as Boolean
	Dim enemyhit2 as Boolean
	Dim enemyhit3 as Boolean
	Dim enemyhit4 as Boolean
	Dim enemyhit5 as Boolean
	Dim enemy1counterstr as Boolean
	Dim enemy2counterstr as Boolean
	Dim enemy3counterstr as Boolean
	Dim enemy4counterstr as Boolean
	Dim enemy5counterstr as Boolean
	Dim playerhitcheck as Boolean

	Dim cliploaded as Boolean

	''' <summary>
	''' health starts at 0.0, as every Double field here does, so any starting value has to be set
	''' by code in the class before it is used.
	''' </summary>
	Dim health as Double
	Dim explosioncounter1 As Double
	Dim explosioncounter2 As Double
	Dim explosioncounter3 As Double
	Dim explosioncounter4 As Double
	Dim explosioncounter5 As Double
	Dim explosionX1 as Double
	Dim explosionX2 as Double
	Dim explosionX3 as Double
	Dim explosionX4 as Double
	Dim explosionX5 as Double
	Dim explosionY1 as Double
	Dim explosionY2 as Double
	Dim explosionY3 as Double
	Dim explosionY4 as Double
	Dim explosionY5 as Double
	Dim collisionvelocity1 As Double
	Dim collisionvelocity2 As Double
	Dim collisionvelocity3 As Double
	Dim collisionvelocity4 As Double
	Dim collisionvelocity5 As Double
	Dim songlabledowntime As Double
	Dim reflectortime as Double
	Dim reflectorcooldown As Double
	Dim multiplier As Double
	''' <summary>
	''' The ten distance fields use two-digit suffixes: the first digit is 1 or 2 and the second
	''' runs from 1 to 5, giving a 2 by 5 set of Double values that all start at 0.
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
	Dim missleexplosioncount1 as Double
	Dim missleexplosioncount2 as Double
	Dim shipspeed as Double
	Dim shipmaxspeed as Double
	Dim enemy1hitcounter As Double
	Dim enemy2hitcounter As Double
	Dim enemy3hitcounter As Double
	Dim enemy4hitcounter As Double
	Dim enemy5hitcounter As Double
	Dim enemydmg as Double
	Dim playerhitcounter as Double
	Dim reloadcounter as Double
	
	'-- Objects ------
	Dim levelScene as Scene

	'-- Classes -----
	Dim tool As tools = New tools

	'-- Texts -----
	Dim scoretext As Text
	''' <summary>
	''' Text in these declarations is the FlatRedBall.Graphics.Text alias from the imports at the
	''' top, not the System.Text namespace.
	''' </summary>
	Dim scoretext1 As Text
	Dim multipliertext As Text
	Dim multiplierX As Text
	Dim playingsong As Text
	Dim addedscoretext as Text
	Dim enemy1dmg As Text
	Dim enemy2dmg As Text
	Dim enemy3dmg As Text
	Dim enemy4dmg As Text
	Dim enemy5dmg As Text
	Dim playerdmgtxt as Text
	Dim speeddisplaytxt as Text
	Dim speedtxt as Text

	'-- Sounds -----
	Dim lazer As Microsoft.Xna.Framework.Audio.SoundEffect
	''' <summary>
	''' SoundEffect is written with its full namespace because only Microsoft.Xna.Framework.Media is
	''' imported, and the Audio namespace is not.
	''' </summary>
	Dim enemylazer As Microsoft.Xna.Framework.Audio.SoundEffect
	dim Death as Microsoft.Xna.Framework.Audio.SoundEffect
	Dim Death2 as Microsoft.Xna.Framework.Audio.SoundEffect
	Dim Death3 as Microsoft.Xna.Framework.Audio.SoundEffect
	Dim playerhit As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim levelfail As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim turnon As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim turnoff As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim poweron As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim reflect As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim clipemty As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim reload As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim misslefired As Microsoft.Xna.Framework.Audio.SoundEffect

	'-- Music -----
	Dim choir As Song
	''' <summary>
	''' Song resolves through the Microsoft.Xna.Framework.Media import, so it needs no
	''' qualification, unlike the SoundEffect fields.
	''' </summary>
	Dim ofstarsandmadness As Song

	'-- Stars ----------------------------------------------------------------------------------------------------
	dim stars(60) as Sprite
	dim s as Integer
	''' <summary>
	''' ssSpeed is set to 2 whenever a level9 instance is constructed, while s and the other Integer
	''' fields start at 0.
	''' </summary>
	dim ssSpeed As Integer = 2


End Class
