Option Strict Off
Option Explicit On
Imports System.Linq
Imports Microsoft.Xna.Framework.Input
Imports SpriteManager = FlatRedBall.SpriteManager
Partial Public Class level9
    Inherits FlatRedBall.Screens.Screen

#Region "Fields and Properties"

    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New("level9")
    End Sub

#End Region

#Region "Initialize"

    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)
        LoadStaticContent(ContentManagerName)
        PostInitialize()

        MyBase.Initialize(shouldAddToManagers)

        If shouldAddToManagers Then
            AddToManagers()
        End If

    End Sub

    Public Overrides Sub AddToManagers()
        MyBase.AddToManagers()
        AddToManagersBottomUp()


            CustomInitialize()

    End Sub

#End Region

#Region "Activity"

    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        If Not Me.IsPaused Then

        Else
        End If

        MyBase.Activity(firstTimeCalled)

        If Not Me.IsActivityFinished Then
            CustomActivity(firstTimeCalled)
        End If

    End Sub

#End Region

#Region "Destroy"

    Public Overrides Sub Destroy()

        MyBase.Destroy()


            CustomDestroy()

    End Sub

#End Region

#Region "Methods"

    Public Overridable Sub PostInitialize()
        Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = true
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
    End Sub

    Public Overridable Sub AddToManagersBottomUp()
        ' This is used in inheritance
    End Sub

    Public Overridable Sub ConvertToManuallyUpdated()

    End Sub

    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)

        If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If


            CustomLoadStaticContent(contentManagerName)

    End Sub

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

#End Region

#Region "Event Functions"



#End Region 'Event Functions

#Region "State Functions"


#End Region 'StateFunctions

#Region "States"


#End Region 'States

#Region "ctor"


#End Region 'ctor

#Region "Initialize"

    Private Sub CustomInitialize()
        'load level from file
        levelScene = tool.loadScene("Content\\levels\\levelnine.scnx", ContentManagerName)
        'load items from file




        'if ship 1 is equiped
        if globalVariables.currentship = 1 Then
            Character = tool.loadSprite("ship11")
            Character.X = 8
            tool.mapCollisionRectangle(Character)
            extraship = tool.loadSprite("ship111")
        End if
        'if ship 2 is equiped
        if globalVariables.currentship = 11 Then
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
        bullet10 = tool.loadSprite("bullet10")
        tool.mapCollisionRectangle(bullet10)
        bullet11 = tool.loadSprite("bullet11")
        tool.mapCollisionRectangle(bullet11)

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

        Dim starindex As Integer
        For starindex = 1 To 60
            stars(starindex) = tool.loadSprite("smallstar" & starindex)
            stars(starindex).XVelocity = 5
        Next



        'load sounds from content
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

        'load music from content
        choir = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//choir", ContentManagerName)
        ofstarsandmadness = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Media.Song)("content//levels//OfStarsAndMadness", ContentManagerName)

        'load fonts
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

        'hide explosions and stop animations
        enemyexplosion1.Animate = false
        enemyexplosion2.Animate = false
        enemyexplosion3.Animate = false
        enemyexplosion4.Animate = false
        enemyexplosion5.Animate = false
        missleexplosion1.Animate = false
        missleexplosion2.Animate = false

        reflectorbar.Animate = False
        ammobar.Animate = false

        healthbar.Animate = False

        enemy1.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy2.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy4.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
        enemy5.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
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

        timer.XVelocity = 5

        'set variables
        health = 10
        globalVariables.score = 0
        multiplier = 0
        reflectortrue = true
        cliploaded = true
        clip = 5
        globalVariables.songcount = 1
        globalVariables.killcount = 0


        enemy1health = 15
        enemy2health = 15
        enemy3health = 15
        enemy4health = 15
        enemy5health = 15
    End Sub

#End Region

#Region "Activity"

    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        For starindex As Integer = 1 To 60
            'backgound pan---------------------------------------------------------------------------------------
            If stars(starindex).X > 23 Then
                stars(starindex).X = -23
            End If

        Next


        playerdmg = globalVariables.damage + 1

        '---------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------ship's upprades-------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------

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
        If globalVariables.rockets = True Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If


        '-----------------------------------------------------------------------------------------------------------------------
        '----------------------------------speed display---------------------------------------------------------------------------------------------------------------------------------

        characterspeed = Character.YVelocity
        speeddisplaytxt.DisplayText = characterspeed
        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If

        '------------------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------music-----------------------------------------------------------
        '------------------------------------------------------------------------------------------------------------------------------
        If globalVariables.songplaying = False Then
            songchoice = FlatRedBall.FlatRedBallServices.Random.Next(0, 3)
            FlatRedBall.TimeManager.CurrentTime = 0
            songstart = true
        End If

        If songchoice = 1 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(ofstarsandmadness)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Of Stars and Madness - nightkeys42 - Simple"
            globalVariables.songlength = 190
        End If
        If songchoice = 2 And globalVariables.songplaying = False Then
            globalVariables.songplaying = True
            Microsoft.Xna.Framework.Media.MediaPlayer.Play(choir)
            Microsoft.Xna.Framework.Media.MediaPlayer.IsRepeating = True
            playingsong.DisplayText = "Choir - nightkeys42 - Simple"
            globalVariables.songlength = 270
        End If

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

        If FlatRedBall.TimeManager.CurrentTime > globalVariables.songlength Then
            globalVariables.songplaying = False
            globalVariables.songcount = globalVariables.songcount + 1
        End If


        '-----------------------------------------------------------------------------------------------------------------------
        '--------------------------------------score and multiplier text-----------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
        scoretext.DisplayText = globalVariables.score
        multipliertext.DisplayText = (multiplier * 0.1) + 1

        '-----------------------------------------------------------------------------------------------------------------------
        '---------------------------------------ship movement ------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
        shipspeed = 125 + (globalVariables.speed * 25)
        shipmaxspeed = (globalVariables.speed * 1.5) + 20

        If tool.isKeyPressed(Keys.Up) Then
            Character.YAcceleration = shipspeed
        Else
            If tool.isKeyPressed(Keys.Down) Then
                Character.YAcceleration = -shipspeed
            End If
        End If
        If Not tool.isKeyPressed(Keys.Down) And Character.YVelocity < -1.9 Then
            Character.YAcceleration = shipspeed
        End If
        If Not tool.isKeyPressed(Keys.Up) And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed
        End If

        If Character.YVelocity < 2 And Character.YVelocity > -2 And Not tool.isKeyPressed(Keys.Up) Then
            Character.YVelocity = 0
        End If
        If Character.YVelocity > -2 And Character.YVelocity < 2 And Not tool.isKeyPressed(Keys.Down) Then
            Character.YVelocity = 0
        End If

        If Character.YVelocity > shipmaxspeed Then
            Character.YVelocity = shipmaxspeed
        End If

        If Character.YVelocity < -shipmaxspeed Then

            Character.YVelocity = -shipmaxspeed
        End If


        '-----------------------------------------------------------------------------------------------------------------------
        '--------------------------------reflector-----------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
        If tool.isKeyPushed(Keys.A) And reflectorpower = False And reflectortrue = True Then
            poweron.Play()
            reflectorpower = True
        End If

        If reflectortrue = True Then
            reflectorbar.CurrentFrameIndex = 20
        End If

        If reflectorpower = True Then
            reflectortime = reflectortime + 0.1

            reflector.X = Character.X - 2
            reflector.Y = Character.Y
        End If

        If reflectortime > 2.1 Then
            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = False
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = False

        End If


        If reflectortrue = False Then
            reflectorcooldown = reflectorcooldown + 0.1
        End If


        If reflectorcooldown > 8.1 Then
            turnon.Play()
            reflectortrue = True
            reflectorcooldown = 0
        End If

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

        '-----------------------------------------------------------------------------------------------------------------------
        '----------------------------------- screen wrap-----------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
        If Character.Y > 20 Then
            Character.Y = -9
        Else
            If Character.Y < -9 Then
                Character.Y = 20
            End If
        End If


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

        '---------------------------------------------------------------------------------------------------------------------
        '------------------------------------------player firing ------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------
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

        If tool.isKeyPushed(Keys.R) Then
            reload.Play()
            cliploaded = False
            clip = 0
        End If
        If clip = 0 Then
            cliploaded = False
        End If

        If reloadcounter = 0 And cliploaded = False Then
            clipemty.Play()
        End If
        If cliploaded = False Then
            reloadcounter = reloadcounter + 0.1
        End If
        If reloadcounter >= 5 Then
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0
        End If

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

        '---------------------------------------------------------------------------------------------------------------------
        '------------------------------------------rocket firing------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------
        distance11 = Math.Sqrt(((missle1.X - enemy1.X) * (missle1.X - enemy1.X)) + ((missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y)))
        distance12 = Math.Sqrt(((missle1.X - enemy2.X) * (missle1.X - enemy2.X)) + ((missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y)))
        distance13 = Math.Sqrt(((missle1.X - enemy3.X) * (missle1.X - enemy3.X)) + ((missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y)))
        distance14 = Math.Sqrt(((missle1.X - enemy4.X) * (missle1.X - enemy4.X)) + ((missle1.Y - enemy4.Y) * (missle1.Y - enemy4.Y)))
        distance15 = Math.Sqrt(((missle1.X - enemy5.X) * (missle1.X - enemy5.X)) + ((missle1.Y - enemy5.Y) * (missle1.Y - enemy5.Y)))
        distance21 = Math.Sqrt(((missle2.X - enemy1.X) * (missle2.X - enemy1.X)) + ((missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y)))
        distance22 = Math.Sqrt(((missle2.X - enemy2.X) * (missle2.X - enemy2.X)) + ((missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y)))
        distance23 = Math.Sqrt(((missle2.X - enemy3.X) * (missle2.X - enemy3.X)) + ((missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y)))
        distance24 = Math.Sqrt(((missle2.X - enemy4.X) * (missle2.X - enemy4.X)) + ((missle2.Y - enemy4.Y) * (missle2.Y - enemy4.Y)))
        distance25 = Math.Sqrt(((missle2.X - enemy5.X) * (missle2.X - enemy5.X)) + ((missle2.Y - enemy5.Y) * (missle2.Y - enemy5.Y)))
        If globalVariables.rocketson = True Then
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
            If target1 = target2 Then
                target1 = target1 + 1
            End If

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

            If missle1.CollideAgainst(enemy1) Then
                missleexplosion1.Animate = true
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = false
            end if
            If missle1.CollideAgainst(enemy2) Then
                missleexplosion1.Animate = true
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = false
            End If
            If missle1.CollideAgainst(enemy3) Then
                missleexplosion1.Animate = true
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = false
            end if
            If missle1.CollideAgainst(enemy4) Then
                missleexplosion1.Animate = true
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = false
            end if
            If missle1.CollideAgainst(enemy5) Then
                missleexplosion1.Animate = true
                missleexplosion1.X = missle1.X
                missleexplosion1.Y = missle1.Y
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = false
            End If
            If missle2.CollideAgainst(enemy1) Then
                missleexplosion2.Animate = true
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = false
            end if
            If missle2.CollideAgainst(enemy2) Then
                missleexplosion2.Animate = true
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = false
            End If
            If missle2.CollideAgainst(enemy3) Then
                missleexplosion2.Animate = true
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = false
            End If
            If missle2.CollideAgainst(enemy4) Then
                missleexplosion2.Animate = true
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = false
            End If
            If missle2.CollideAgainst(enemy5) Then
                missleexplosion2.Animate = true
                missleexplosion2.X = missle2.X
                missleexplosion2.Y = missle2.Y
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = false
            End If

            ' check if explosion animation is over
            If missleexplosion1.CurrentFrameIndex > 5 Then
                missleexplosion1.X = 50
                missleexplosion1.CurrentFrameIndex = 0
                missleexplosion1.Animate = false
            End If
            If missleexplosion2.CurrentFrameIndex > 5 Then
                missleexplosion2.X = 50
                missleexplosion2.CurrentFrameIndex = 0
                missleexplosion2.Animate = false
            End If
            If missle1.X < - 22 Then
                multiplier = 0
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
                misslecheck = false
            End If
            If missle2.X < - 22 Then
                multiplier = 0
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
                misslecheck = false
            End If

            If missleexplosion1.CollideAgainst(enemy1) Then
                enemy1health = enemy1health - playerdmg
                enemyhit1 = true

                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy2) Then
                enemy2health = enemy2health - playerdmg

                enemyhit2 = true
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy3) Then
                enemy3health = enemy3health - playerdmg

                enemyhit3 = true
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy4) Then
                enemy4health = enemy4health - playerdmg

                enemyhit4 = true
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion1.CollideAgainst(enemy5) Then
                enemy5health = enemy5health - playerdmg

                enemyhit5 = true
                missle1.X = 60
                missle1.XVelocity = 0
                missle1.YVelocity = 0
                missle1.XAcceleration = 0
                missle1.YAcceleration = 0
                target1 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy1) Then
                enemy1health = enemy1health - playerdmg

                enemyhit1 = true
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy2) Then
                enemy2health = enemy2health - playerdmg

                enemyhit2 = true
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy3) Then
                enemy3health = enemy3health - playerdmg

                enemyhit3 = true
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy4) Then
                enemy4health = enemy4health - playerdmg

                enemyhit4 = true
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

            If missleexplosion2.CollideAgainst(enemy5) Then
                enemy5health = enemy5health - playerdmg

                enemyhit5 = true
                missle2.X = 60
                missle2.XVelocity = 0
                missle2.YVelocity = 0
                missle2.XAcceleration = 0
                missle2.YAcceleration = 0
                target2 = 0
            End If

        End If

        '---------------------------------------------------------------------------------------------------------------------
        '--------------------------------------------- reset lazer---------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------
        If bullet1.X < - 23 Then
            multiplier = 0
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            bullet1.XVelocity = 0
            bullet1.X = 58
            bulletcount = bulletcount - 1
        End If
        If bullet2.X < - 23 Then
            multiplier = 0
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            bullet2.XVelocity = 0
            bullet2.X = 58
            bulletcount = bulletcount - 1
        End If
        If bullet3.X < - 23 Then
            multiplier = 0
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            bullet3.XVelocity = 0
            bullet3.X = 58
            bulletcount = bulletcount - 1
        End If
        If bullet4.X < - 23 Then
            multiplier = 0
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            bullet4.XVelocity = 0
            bullet4.X = 58
            bulletcount = bulletcount - 1
        End If
        If bullet5.X < - 23 Then
            multiplier = 0
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            bullet5.XVelocity = 0
            bullet5.X = 58
            bulletcount = bulletcount - 1
        End If

        '---------------------------------------------------------------------------------------------------------------------
        '------------------------------------------bullets hitting stuff------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------
        If bullet1.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = true
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = true
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = true
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = true
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet1.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = true
            bullet1.X = 58
            bullet1.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = true
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = true
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = true
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = true
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet2.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = true
            bullet2.X = 58
            bullet2.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = true
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = true
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = true
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = true
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet3.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = true
            bullet3.X = 58
            bullet3.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = true
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = true
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = true
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = true
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet4.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = true
            bullet4.X = 58
            bullet4.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = true
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = true
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = true
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = true
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If
        If bullet5.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = true
            bullet5.X = 58
            bullet5.XVelocity = 0
            bulletcount = bulletcount - 1
        End If

        '------------------------------------------------------------------------------------------------------------------
        '----------------------------enemy bullets hitting stuff-------------------------------------------------------------------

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
        If bullet7.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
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
        If bullet8.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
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
        If bullet9.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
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
        If bullet10.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet10.X = 58
            bullet10.XVelocity = 0
        End If

        If bullet11.CollideAgainst(enemy1) Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If bullet11.CollideAgainst(enemy2) Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If bullet11.CollideAgainst(enemy3) Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If bullet11.CollideAgainst(enemy4) Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If
        If bullet11.CollideAgainst(enemy5) Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            bullet11.X = 58
            bullet11.XVelocity = 0
        End If


        '-------------------------------------------------------------------------------------------------------------------------
        '------------------------------------------player's health---------------------------------------------------------------
        '-------------------------------------------------------------------------------------------------------------------------
        enemydmg = 4 / ((globalVariables.armor * 0.2) + 1)
        If bullet7.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = true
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
            playerhitcheck = true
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
            playerhitcheck = true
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
            playerhitcheck = true
            bullet10.X = 50
        End If
        If bullet11.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - enemydmg
            enemydmg = Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = true
            bullet11.X = 50
        End If
        If playerhitcheck = True Then

            playerhitcounter = playerhitcounter + 0.1

        End If
        If playerhitcounter > 5 Then
            playerhitcheck = false
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0
        End If

        '------------------------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------
        '----------------------------------------collisions between character and enemies-----------------------------------
        '-----------------------------------------------------------------------------------------------------------------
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
        If Character.CollideAgainst(enemy5) Then
            Character.YVelocity = -Character.YVelocity + 2
            collisionvelocity5 = Character.YVelocity
            collisionenemy5 = True
        End If
        '------------------------------------------------------------------------------------------------------
        '----------------collision consquences for enemies ------------------------------------
        '----------------------------------------------------------------------------------------------------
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


        If enemy1.Y > 11 Or enemy1.Y < -11 Then
            enemy1health = enemy1health - playerdmg
            enemyhit1 = True
            Collisionenemy1 = False
            enemyexplosioncheck1 = true
        End If
        If enemy2.Y > 11 Or enemy2.Y < -11 Then
            enemy2health = enemy2health - playerdmg
            enemyhit2 = True
            Collisionenemy2 = False
            enemyexplosioncheck2 = true
        End If
        If enemy3.Y > 11 Or enemy3.Y < -11 Then
            enemy3health = enemy3health - playerdmg
            enemyhit3 = True
            Collisionenemy3 = False
            enemyexplosioncheck3 = true
        End If

        If enemy4.Y > 11 Or enemy4.Y < -11 Then
            enemy4health = enemy4health - playerdmg
            enemyhit4 = True
            collisionenemy4 = False
            enemyexplosioncheck4 = true
        End If
        If enemy5.Y > 11 Or enemy5.Y < -11 Then
            enemy5health = enemy5health - playerdmg
            enemyhit5 = True
            collisionenemy5 = False
            enemyexplosioncheck5 = true
        End If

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

        If collisionenemy4 = False Then
            enemy4.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy4.RotationZVelocity = 0
            enemy4.YVelocity = 0
            enemy4.RotationZ = 4.713185
        End If
        If collisionenemy5 = False Then
            enemy5.XVelocity = FlatRedBall.FlatRedBallServices.Random.Next(5, 11)
            enemy5.RotationZVelocity = 0
            enemy5.YVelocity = 0
            enemy5.RotationZ = 4.713185
        End If

        '-----------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------collisions with character's body and enemies------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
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

        '-------------------------------------------------------------------------------------------------------------
        '--------------------------enemy to enemy part---------------------------------------------------------------
        '-------------------------------------------------------------------------------------------------------------
        If enemy1.CollideAgainst(enemy2) Then
            Death.Play()
            enemy1health = enemy1health - playerdmg

            enemyhit1 = true
            Collisionenemy1 = false
            enemyexplosioncheck1 = true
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

        '--------------------------------------------------------------------------------------------------
        '--------------------------enemy lazers hitting reflector -------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------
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

        If bullet11.CollideAgainst(reflector) Then
            reflect.Play()
            bullet11.X = reflector.X - 2
            bullet11.XVelocity = -bullet11.XVelocity

        End If


        '-----------words for enemy hits----------------------------------------------------------------------
        If enemyhit1 = True Then


            enemy1dmg.X = enemy1.X
            enemy1dmg.Y = enemy1.Y
            enemy1dmg.DisplayText = playerdmg
            enemy1dmg.YVelocity = 3
            enemyhit1 = false
            enemy1counterstr = true
        End If

        If enemyhit2 = True Then


            enemy2dmg.X = enemy2.X
            enemy2dmg.Y = enemy2.Y
            enemy2dmg.DisplayText = playerdmg
            enemy2dmg.YVelocity = 3
            enemyhit2 = false
            enemy2counterstr = true
        End If

        If enemyhit3 = True Then

            enemy3dmg.X = enemy3.X
            enemy3dmg.Y = enemy3.Y
            enemy3dmg.DisplayText = playerdmg
            enemy3dmg.YVelocity = 3
            enemyhit3 = false
            enemy3counterstr = true
        End If

        If enemyhit4 = True Then


            enemy4dmg.X = enemy4.X
            enemy4dmg.Y = enemy4.Y
            enemy4dmg.DisplayText = playerdmg
            enemy4dmg.YVelocity = 3
            enemyhit4 = false
            enemy4counterstr = true
        End If

        If enemyhit5 = True Then


            enemy5dmg.X = enemy5.X
            enemy5dmg.Y = enemy5.Y
            enemy5dmg.DisplayText = playerdmg
            enemy5dmg.YVelocity = 3
            enemyhit5 = false
            enemy5counterstr = true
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

        '-----------------------------------------------------------------------------------------------------------------------------------------------------------
        '--------------------------------------when enemy's health is less than or equal to 0 ---------------------------------------------
        '------------------------------------------------------------------------------------------------------------------------------------------------------------
        If enemy1health <= 0 Then
            enemy1health = 15
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = true
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck1 = True
            enemy1.X = -25
            enemy1.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If
        If enemy2health <= 0 Then
            enemy2health = 15
            Death.Play()
            explosionX2 = enemy2.X
            explosionY2 = enemy2.Y
            enemy2.Animate = true
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck2 = True
            enemy2.X = -25
            enemy2.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If
        If enemy3health <= 0 Then
            enemy3health = 15
            Death.Play()
            explosionX3 = enemy3.X
            explosionY3 = enemy3.Y
            enemy3.Animate = true
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck3 = True
            enemy3.X = -25
            enemy3.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy4health <= 0 Then
            enemy4health = 15
            Death.Play()
            explosionX4 = enemy4.X
            explosionY4 = enemy4.Y
            enemy4.Animate = true
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck4 = True
            enemy4.X = -25
            enemy4.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If

        If enemy5health <= 0 Then
            enemy5health = 15
            Death.Play()
            explosionX5 = enemy5.X
            explosionY5 = enemy5.Y
            enemy5.Animate = true
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck5 = True
            enemy5.X = -25
            enemy5.Y = FlatRedBall.FlatRedBallServices.Random.Next(-7, 11)
        End If


        '-------------------------------------------------------------------------------------------------------------
        '---------------------------------------cancel bullets against other bullets-------------------------------------------------------------
        '----------------------------------------------------------------------------------------------------------------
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
        If bullet1.CollideAgainst(bullet11) Then
            bullet11.X = 50
            bullet11.XVelocity = 0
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
        If bullet2.CollideAgainst(bullet11) Then
            bullet11.X = 50
            bullet11.XVelocity = 0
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
        If bullet3.CollideAgainst(bullet11) Then
            bullet11.X = 50
            bullet11.XVelocity = 0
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
        If bullet4.CollideAgainst(bullet11) Then
            bullet11.X = 50
            bullet11.XVelocity = 0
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
        If bullet5.CollideAgainst(bullet11) Then
            bullet11.X = 50
            bullet11.XVelocity = 0
        End If

        '---------------------------------------------------------------------------------------------------------------------------------------------------
        '-----------------------enemy explosion reactions-----------------------------------------------------------------------------------
        '------------------------------------------------------------------------------------------------------------------------------------------------------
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
        If enemyexplosioncheck5 = True Then
            enemyexplosion5.X = explosionX5
            enemyexplosion5.Y = explosionY5
            enemyexplosion5.Animate = True
        End If
        ' allow counters to go ----------------------------------------------------------------------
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
        ' check if explosion animation is over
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
        If enemyexplosion5.CurrentFrameIndex >= 6 Then
            enemyexplosioncheck5 = False
            enemyexplosion5.CurrentFrameIndex = 0
            enemyexplosion5.X = 50
            explosioncounter5 = 0
            enemyexplosion5.Animate = False
        End If


        '-----------------------------------------------------------------------------------------------------------------------
        '--------------------------------player's health goes down-----------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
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

        '-----------------------------------------------------------------------------------------------------------------------
        '---------------------------------backgound pan---------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------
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

        '--------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------enemy fire------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------

        firethreshold1 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold2 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold3 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold4 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
        firethreshold5 = FlatRedBall.FlatRedBallServices.Random.Next(5, 10)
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
        If bullet11.X < -30 Then
            bullet11.X = 30
            bullet11.XVelocity = 0
        End If
        If timer.X > 10 Then

            timer.X = 0

        End If


        '--------------------------------------------------------------------------------------------------------
        '---------------- check if the player wins -----------------------------------------------------------------------------
        '----------------------------------------------------------------------------------------------------------
        If globalVariables.score >= 900 Then
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)
            If globalVariables.level <= 9 Then
                globalVariables.level = 10
            End If
            SpriteManager.RemoveScene(levelScene, true)

            FlatRedBall.Graphics.TextManager.RemoveText(scoretext)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext1)
            FlatRedBall.Graphics.TextManager.RemoveText(multiplierX)
            FlatRedBall.Graphics.TextManager.RemoveText(multipliertext)
            FlatRedBall.Graphics.TextManager.RemoveText(playingsong)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy1dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy2dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy3dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy4dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy5dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(speeddisplaytxt)
            FlatRedBall.Graphics.TextManager.RemoveText(speedtxt)
            FlatRedBall.Graphics.TextManager.RemoveText(playerdmgtxt)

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
        '----------------------------------------------------------------------------------------------------------------------
        '---------------------player dies-----------------------------------------------------------------
        '------------------------------------------------------------------------------------------------------------------
        If health <= 0 And Not IsActivityFinished Then
            levelfail.Play()
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)
            SpriteManager.RemoveScene(levelScene, true)

            FlatRedBall.Graphics.TextManager.RemoveText(scoretext)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretext1)
            FlatRedBall.Graphics.TextManager.RemoveText(multiplierX)
            FlatRedBall.Graphics.TextManager.RemoveText(multipliertext)
            FlatRedBall.Graphics.TextManager.RemoveText(playingsong)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy1dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy2dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy3dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy4dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(enemy5dmg)
            FlatRedBall.Graphics.TextManager.RemoveText(speeddisplaytxt)
            FlatRedBall.Graphics.TextManager.RemoveText(speedtxt)
            FlatRedBall.Graphics.TextManager.RemoveText(playerdmgtxt)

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

#End Region

#Region "Destroy"


    Private Sub CustomDestroy()

    End Sub

#End Region

#Region "Loading"


    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)

    End Sub

#End Region

End Class
