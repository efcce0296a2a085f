' Runs the level's setup and per-frame game logic: the player's ship sits at X 8 and moves only
' vertically, firing left at four enemy ships that drift right across the screen and fire back.
' CustomInitialize loads the scene, sprites, texts and sounds into the fields of the other partial
' file and sets starting values. CustomActivity, called once per frame by Activity, then handles
' music, movement, firing, missiles, collisions, damage, scoring and gauges in one long pass.
' Later blocks read flags and positions set earlier in the same frame, so block order matters. The
' level ends on a score of 700 or health of 0, both moving to the gameResults screen.
Imports FlatRedBall
Imports FlatRedBall.Input
Imports FlatRedBall.Instructions
Imports FlatRedBall.AI.Pathfinding
Imports FlatRedBall.Graphics.Animation
Imports FlatRedBall.Graphics
Imports Microsoft.Xna.Framework.Audio
Imports Microsoft.Xna.Framework.Media
Imports Microsoft.Xna.Framework.Input
Partial Public Class level5
    Inherits FlatRedBall.Screens.Screen

#Region "Methods"

    ''' <summary>
    ''' Called from AddToManagers after the screen is registered. Sprites that take part in
    ''' CollideAgainst get a collision rectangle from tool.mapCollisionRectangle. Purely visual
    ''' sprites such as bars, stars and enemy explosions do not.
    ''' </summary>
    Private Sub CustomInitialize()

        ' levelScene is the scene handle that both end-of-level branches pass to
        ' SpriteManager.RemoveScene.
        levelScene = tool.loadScene("Content\\levels\\levelfive.scnx", ContentManagerName)


        ' The two currentship values swap which ship sprite the player controls, placed at X 8.
        ' The other is loaded as extraship, which this file otherwise only removes at the level's
        ' end.
        If globalVariables.currentship = 1 Then
            Character = tool.loadSprite("ship11")
            Character.X = 8
            ' The rectangle is needed because Character is tested against the enemies and the
            ' enemy bullets.
            tool.mapCollisionRectangle(Character)
            extraship = tool.loadSprite("ship111")
        ElseIf globalVariables.currentship = 11 Then
            Character = tool.loadSprite("ship111")
            Character.X = 8
            tool.mapCollisionRectangle(Character)
            extraship = tool.loadSprite("ship11")

        End If

        ' Shield sprite, parked until A is pressed. While active it is kept at Character.X - 2,
        ' the enemy side of the ship, where it turns enemy bullets back.
        reflector = tool.loadSprite("sheild1")
        tool.mapCollisionRectangle(reflector)

        ' Player bullets 1 to 5 form the clip. A bullet whose X is above 8 counts as free to fire,
        ' and a spent bullet is parked at X 58.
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

        ' Enemy bullets, one per enemy: bullet7 belongs to enemy1 through bullet10 to enemy4. They
        ' are tested against the player, the shield, the player's bullets and, once reflected, the
        ' enemies.
        bullet7 = tool.loadSprite("bullet7")
        tool.mapCollisionRectangle(bullet7)
        bullet8 = tool.loadSprite("bullet8")
        tool.mapCollisionRectangle(bullet8)
        bullet9 = tool.loadSprite("bullet9")
        tool.mapCollisionRectangle(bullet9)
        bullet10 = tool.loadSprite("bullet10")
        tool.mapCollisionRectangle(bullet10)


        ' The two missiles launch together and each steers toward its own target. They are parked
        ' at X 60 between launches.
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

        ' Enemy explosions get no collision rectangle because they only play an animation at a
        ' kill position and are never tested for overlap.
        enemyexplosion1 = tool.loadSprite("enemyshipexplosion01")

        enemyexplosion2 = tool.loadSprite("enemyshipexplosion2")

        enemyexplosion3 = tool.loadSprite("enemyshipexplosion3")

        enemyexplosion4 = tool.loadSprite("enemyshipexplosion4")



        ' Missile explosions do get one: while they overlap an enemy they damage it every frame.
        missleexplosion1 = tool.loadSprite("Missleexplosion1")
        tool.mapCollisionRectangle(missleexplosion1)
        missleexplosion2 = tool.loadSprite("Missleexplosion2")
        tool.mapCollisionRectangle(missleexplosion2)

        ' These three bars show a value through CurrentFrameIndex, which CustomActivity sets from
        ' health, the shield state and the clip.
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
        ' The sprite loaded from the "bullet6" entry acts as the enemies' fire clock. Its X rises
        ' at the XVelocity of 5 set below and is reset to 0 once past 10, so it sweeps 0 to 10
        ' over and over.
        timer = tool.loadSprite("bullet6")

        ' Upgrade overlays. Per frame at most one overlay of each set sits on the ship, chosen by
        ' the upgrade level in globalVariables.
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

        ' Loads smallstar1 to smallstar60 into indices 1 to 60, all drifting right at 5.
        ' CustomActivity wraps them back to the left edge.
        Dim i As Integer
        For i = 1 To 60
            stars(i) = tool.loadSprite("smallstar" & i)
            stars(i).XVelocity = 5
        Next




        lazer = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//lazer")
        enemylazer = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//enemylazer")
        Death = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//death")
        Death2 = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//death2")
        Death3 = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//death3")
        playerhit = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//playerhit")
        levelfail = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//levelfail")
        turnon = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//turnon")
        turnoff = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//turnoff")
        poweron = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//poweron")
        reflect = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//reflect")
        clipemty = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//clipemty")
        reload = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//reload")
        misslefired = FlatRedBall.FlatRedBallServices.Load(Of SoundEffect)("content//levels//misslefired")


        ' Unlike the sound effects above, the songs are loaded with this screen's
        ' ContentManagerName.
        choir = FlatRedBall.FlatRedBallServices.Load(Of Song)("content//levels//choir", ContentManagerName)
        ofstarsandmadness = FlatRedBall.FlatRedBallServices.Load(Of Song)("content//levels//OfStarsAndMadness", ContentManagerName)

        ' Texts for the score, the multiplier, the song label, the per-enemy and player damage
        ' popups, and the speed readout.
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

        ' The three bars must not animate on their own, because CustomActivity uses their
        ' CurrentFrameIndex as a gauge. The explosions have Animate switched on only while one
        ' plays.
        enemyexplosion1.Animate = False
        enemyexplosion2.Animate = False
        enemyexplosion3.Animate = False
        enemyexplosion4.Animate = False
        missleexplosion1.Animate = False
        missleexplosion2.Animate = False
        reflectorbar.Animate = False
        ammobar.Animate = False
        healthbar.Animate = False


        ' Random.Next(5, 11) returns 5 to 10 because its upper bound is exclusive, so each enemy
        ' starts at its own speed. CustomActivity keeps redrawing this speed while an enemy is not
        ' knocked away.
        enemy1.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy2.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy3.XVelocity = FlatRedBallServices.Random.Next(5, 11)
        enemy4.XVelocity = FlatRedBallServices.Random.Next(5, 11)

        ' Background sprites get independent speeds from 5 to 10, so they move across the screen
        ' at different rates.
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
        ' A fixed velocity keeps the fire clock's sweep steady; only the thresholds vary.
        timer.XVelocity = 5

        ' Starting state. Health 10 gives the full health bar frame, multiplier 0 shows as 1 on
        ' screen, the shield starts charged, and the clip holds 5 shots. Score and kill count in
        ' globalVariables are reset for this run.
        health = 10
        globalVariables.score = 0

        multiplier = 0
        reflectortrue = True

        cliploaded = True
        clip = 5

        globalVariables.songcount = 1

        globalVariables.killcount = 0

        ' With playerdmg = damage + 1, damage level 0 needs five hits per enemy, and damage level
        ' 4 or more kills in one hit.
        enemy1health = 5
        enemy2health = 5
        enemy3health = 5
        enemy4health = 5


    End Sub

    ''' <summary>
    ''' Runs once per frame while the screen is active. The blocks run in this order: backgrounds
    ''' and overlays, music, movement, shield, shooting and reloading, missiles, bullets and
    ''' collisions, damage popups, kills, explosions, gauges, enemy fire, and finally the two end
    ''' checks. Each timer adds 0.1 per call, so its limits count frames.
    ''' </summary>
    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

        ' Small stars leaving past X 23 reappear at -23 at the same height.
        For i As Integer = 1 To 60
            If stars(i).X > 23 Then
                stars(i).X = -23
            End If
        Next
        ' Recomputed each frame, so a change to globalVariables.damage takes effect on the next
        ' frame: damage 2 gives 3 per hit.
        playerdmg = globalVariables.damage + 1

        ' Bands for armor, damage and speed alike: 1–2 uses overlay 1, 3–5 overlay 2, 6–8 overlay
        ' 3, 9–11 overlay 4 and 12–16 overlay 5. Every overlay outside its band is parked at X 50.
        ' Example: armor 7 puts armor3 on the ship and parks the rest. A level of 0 or 17 and
        ' above shows none.
        If globalVariables.armor >= 1 And globalVariables.armor < 3 Then
            armor1.X = Character.X
            armor1.Y = Character.Y
        Else : armor1.X = 50
        End If
        If globalVariables.armor >= 3 And globalVariables.armor < 6 Then
            armor2.X = Character.X
            armor2.Y = Character.Y
        Else : armor2.X = 50
        End If
        If globalVariables.armor >= 6 And globalVariables.armor < 9 Then
            armor3.X = Character.X
            armor3.Y = Character.Y
        Else : armor3.X = 50
        End If
        If globalVariables.armor >= 9 And globalVariables.armor < 12 Then
            armor4.X = Character.X
            armor4.Y = Character.Y
        Else : armor4.X = 50
        End If
        If globalVariables.armor >= 12 And globalVariables.armor < 17 Then
            armor5.X = Character.X
            armor5.Y = Character.Y
        Else : armor5.X = 50
        End If

        If globalVariables.damage >= 1 And globalVariables.damage < 3 Then
            damage1.X = Character.X
            damage1.Y = Character.Y
        Else : damage1.X = 50
        End If
        If globalVariables.damage >= 3 And globalVariables.damage < 6 Then
            damage2.X = Character.X
            damage2.Y = Character.Y
        Else : damage2.X = 50
        End If
        If globalVariables.damage >= 6 And globalVariables.damage < 9 Then
            damage3.X = Character.X
            damage3.Y = Character.Y
        Else : damage3.X = 50
        End If
        If globalVariables.damage >= 9 And globalVariables.damage < 12 Then
            damage4.X = Character.X
            damage4.Y = Character.Y
        Else : damage4.X = 50
        End If
        If globalVariables.damage >= 12 And globalVariables.damage < 17 Then
            damage5.X = Character.X
            damage5.Y = Character.Y
        Else : damage5.X = 50
        End If


        If globalVariables.speed >= 1 And globalVariables.speed < 3 Then
            speed1.X = Character.X
            speed1.Y = Character.Y
        Else : speed1.X = 50
        End If
        If globalVariables.speed >= 3 And globalVariables.speed < 6 Then
            speed2.X = Character.X
            speed2.Y = Character.Y
        Else : speed2.X = 50
        End If
        If globalVariables.speed >= 6 And globalVariables.speed < 9 Then
            speed3.X = Character.X
            speed3.Y = Character.Y
        Else : speed3.X = 50
        End If
        If globalVariables.speed >= 9 And globalVariables.speed < 12 Then
            speed4.X = Character.X
            speed4.Y = Character.Y
        Else : speed4.X = 50
        End If
        If globalVariables.speed >= 12 And globalVariables.speed < 17 Then
            speed5.X = Character.X
            speed5.Y = Character.Y
        Else : speed5.X = 50
        End If


        ' The launcher only follows the ship while rockets is True. The missile system below is
        ' gated by a different flag, rocketson.
        If globalVariables.rockets = True Then
            rocketlauncher.X = Character.X
            rocketlauncher.Y = Character.Y
        End If

        ' characterspeed is an Integer, so the velocity is rounded on assignment: 12.6 shows as
        ' 13. The next test then shows 0 for anything between -3 and 3.
        characterspeed = Character.YVelocity
        speeddisplaytxt.DisplayText = characterspeed


        If Character.YVelocity < 3 And Character.YVelocity > -3 Then
            speeddisplaytxt.DisplayText = 0
        End If



        ' With no song playing, this draws 0, 1 or 2 and restarts TimeManager.CurrentTime at 0, so
        ' a song's end is measured from now. A draw of 0 matches neither branch below. In that
        ' case songplaying stays False and the draw repeats on the next frame.
        If globalVariables.songplaying = False Then

            songchoice = FlatRedBallServices.Random.Next(0, 3)
            TimeManager.CurrentTime = 0

            songstart = True

        End If

        ' songlength is compared against TimeManager.CurrentTime further down to decide when this
        ' song ends.
        If songchoice = 1 And globalVariables.songplaying = False Then

            globalVariables.songplaying = True
            MediaPlayer.Play(ofstarsandmadness)
            MediaPlayer.IsRepeating = True

            playingsong.DisplayText = "Of Stars and Madness - nightwave22 - Simple"

            globalVariables.songlength = 190

        End If

        If songchoice = 2 And globalVariables.songplaying = False Then

            globalVariables.songplaying = True
            MediaPlayer.Play(choir)
            MediaPlayer.IsRepeating = True

            playingsong.DisplayText = "Choir - nightwave22 - Simple"

            globalVariables.songlength = 270

        End If

        ' Only a fresh draw sets songstart. The label then moves down at 2 until Y is below 15 and
        ' waits there while songlabledowntime climbs past 5, about 51 frames. It then moves up at
        ' 2 and stops once above 24.
        If songstart = True Then
            playingsong.YVelocity = -2
            songstart = False
        End If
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


        ' Once CurrentTime passes songlength, songplaying is cleared and songcount raised. The
        ' draw near the top of the next frame picks the next song and resets CurrentTime.
        If TimeManager.CurrentTime > globalVariables.songlength Then
            globalVariables.songplaying = False
            globalVariables.songcount = globalVariables.songcount + 1
        End If


        scoretext.DisplayText = globalVariables.score


        ' The multiplier is shown as (multiplier * 0.1) + 1: three kills without a miss show 1.3.
        multipliertext.DisplayText = (multiplier * 0.1) + 1

        ' Example: speed 0 gives acceleration 125 and a top speed of 20. Speed 4 gives 225 and 26.
        shipspeed = 125 + (globalVariables.speed * 25)
        shipmaxspeed = (globalVariables.speed * 1.5) + 20

        ' If both keys are held, Up wins.
        If tool.isKeyPressed(Keys.Up) Then
            Character.YAcceleration = shipspeed
        ElseIf tool.isKeyPressed(Keys.Down) Then
            Character.YAcceleration = -shipspeed
        End If

        ' Braking: when not holding Down while moving down faster than 1.9, the ship accelerates
        ' upward, and the mirror case applies to Up. These agree with the key-driven acceleration
        ' above whenever a key is held.
        If Not tool.isKeyPressed(Keys.Down) And Character.YVelocity < -1.9 Then
            Character.YAcceleration = shipspeed
        End If
        If Not tool.isKeyPressed(Keys.Up) And Character.YVelocity > 1.9 Then
            Character.YAcceleration = -shipspeed
        End If
        ' Between them, these two tests set any vertical speed under 2 in size to 0 unless both Up
        ' and Down are held. This stops braking from overshooting into the opposite direction.
        If Character.YVelocity < 2 And Character.YVelocity > -2 And Not tool.isKeyPressed(Keys.Up) Then
            Character.YVelocity = 0
        End If
        If Character.YVelocity > -2 And Character.YVelocity < 2 And Not tool.isKeyPressed(Keys.Down) Then
            Character.YVelocity = 0
        End If
        ' Clamps the vertical speed to plus or minus shipmaxspeed after the acceleration and
        ' braking above.
        If Character.YVelocity > shipmaxspeed Then
            Character.YVelocity = shipmaxspeed
        End If
        If Character.YVelocity < -shipmaxspeed Then
            Character.YVelocity = -shipmaxspeed
        End If
        ' Uses isKeyPushed, so holding A fires the shield once. It only starts when the shield is
        ' off and charged.
        If tool.isKeyPushed(Keys.A) And reflectorpower = False And reflectortrue = True Then
            poweron.Play()
            reflectorpower = True
        End If
        ' While the shield is charged the bar shows full, frame 20. During use the countdown below
        ' overrides this from reflectortime 0.2 on.
        If reflectortrue = True Then
            reflectorbar.CurrentFrameIndex = 20
        End If
        ' While active, the shield follows the ship and reflectortime grows by 0.1 per frame.
        If reflectorpower = True Then
            reflectortime += 0.1
            reflector.X = Character.X - 2
            reflector.Y = Character.Y
        End If
        ' Past 2.1, about 22 frames, the shield is parked at (50, 60), the bar is emptied, and
        ' reflectortrue is cleared to start the cooldown.
        If reflectortime > 2.1 Then
            turnoff.Play()
            reflector.X = 50
            reflector.Y = 60
            reflectorpower = False
            reflectorbar.CurrentFrameIndex = 0
            reflectortime = 0
            reflectortrue = False
        End If
        ' The cooldown runs past 8.1, about 82 frames. Then turnon plays and the shield is charged
        ' again, showing full on the next frame.
        If reflectortrue = False Then
            reflectorcooldown += 0.1
        End If
        If reflectorcooldown > 8.1 Then
            turnon.Play()
            reflectortrue = True
            reflectorcooldown = 0
        End If

        ' Each later test overrides the earlier ones, so the highest threshold passed wins. At
        ' reflectortime 1.05 the bar shows frame 11, and near 2.05 it shows frame 1. The bar falls
        ' one frame per 0.1 from 20 to 1 over the shield's life.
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

        ' Vertical wrap over an uneven range: above 20 the ship jumps to -9, and below -9 it jumps
        ' to 20.
        If Character.Y > 20 Then
            Character.Y = -9
        ElseIf Character.Y < -9 Then
            Character.Y = 20
        End If

        ' Enemies leaving past X 22 re-enter from X -25 at the same height, keeping their health.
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
        ' The ElseIf chain fires at most one bullet per S press: the first free bullet, checked in
        ' order 1 to 5. It starts 2 units left of the ship at velocity -100 and uses one shot of
        ' the clip. Example: with bullets 1 and 2 still in flight (X below 8), bullet3 fires.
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
        ' R empties the clip at once, dropping any shots left, and starts a reload. The reload
        ' sound plays now and again when the clip refills.
        If tool.isKeyPushed(Keys.R) Then

            reload.Play()
            cliploaded = False
            clip = 0

        End If
        ' An empty clip blocks firing by clearing cliploaded until the reload finishes.
        If clip = 0 Then
            cliploaded = False
        End If
        ' reloadcounter is still 0 only on the first frame of a reload, including one started by
        ' R, so clipemty plays once per reload.
        If reloadcounter = 0 And cliploaded = False Then
            clipemty.Play()
        End If
        If cliploaded = False Then
            reloadcounter += 0.1
        End If
        ' A reload takes about 50 frames of adding 0.1 to reach 5. It then refills the clip to 5
        ' and resets the counter.
        If reloadcounter >= 5 Then
            reload.Play()
            cliploaded = True
            clip = 5
            reloadcounter = 0
        End If

        ' The ammo bar frame equals the shots left, from 0 to 5.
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

        ' Distances are computed every frame, even when the missiles are parked or rocketson is
        ' False.
        distance11 = System.Math.Sqrt((missle1.X - enemy1.X) * (missle1.X - enemy1.X) + (missle1.Y - enemy1.Y) * (missle1.Y - enemy1.Y))
        distance12 = System.Math.Sqrt((missle1.X - enemy2.X) * (missle1.X - enemy2.X) + (missle1.Y - enemy2.Y) * (missle1.Y - enemy2.Y))
        distance13 = System.Math.Sqrt((missle1.X - enemy3.X) * (missle1.X - enemy3.X) + (missle1.Y - enemy3.Y) * (missle1.Y - enemy3.Y))
        distance14 = System.Math.Sqrt((missle1.X - enemy4.X) * (missle1.X - enemy4.X) + (missle1.Y - enemy4.Y) * (missle1.Y - enemy4.Y))
        distance21 = System.Math.Sqrt((missle2.X - enemy1.X) * (missle2.X - enemy1.X) + (missle2.Y - enemy1.Y) * (missle2.Y - enemy1.Y))
        distance22 = System.Math.Sqrt((missle2.X - enemy2.X) * (missle2.X - enemy2.X) + (missle2.Y - enemy2.Y) * (missle2.Y - enemy2.Y))
        distance23 = System.Math.Sqrt((missle2.X - enemy3.X) * (missle2.X - enemy3.X) + (missle2.Y - enemy3.Y) * (missle2.Y - enemy3.Y))
        distance24 = System.Math.Sqrt((missle2.X - enemy4.X) * (missle2.X - enemy4.X) + (missle2.Y - enemy4.Y) * (missle2.Y - enemy4.Y))

        ' All missile launching, steering, hits, explosions and resets run only while rocketson is
        ' True.
        If globalVariables.rocketson = True Then


            ' Both missiles must be parked beyond X 11. They launch 1 unit left of the ship, one
            ' above and one below, accelerating left at 20 from the zero velocity left by their
            ' last reset.
            If tool.isKeyPushed(Keys.D) And missle1.X > 11 And missle2.X > 11 Then

                misslefired.Play()
                missle1.X = Character.X - 1
                missle1.Y = Character.Y + 1
                missle2.X = Character.X - 1
                missle2.Y = Character.Y - 1
                missle1.XAcceleration = -20
                missle2.XAcceleration = -20
                ' seekingtarget1 and seekingtarget2 are one-shot flags. The first selection test that
                ' passes for each missile sets its target and clears its flag, so the target holds
                ' until the next launch.
                misslecheck = True
                seekingtarget1 = True
                seekingtarget2 = True

            End If

            ' Missile 1 takes the enemy whose distance is strictly greater than the other three
            ' (the farthest), and only if that enemy's X is below 4. Example: distances 5, 9, 7, 3
            ' with enemy2 at X 1 give target1 2. On a tie, or when the farthest enemy is at X 4 or
            ' more, nothing is chosen and the test repeats next frame.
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

            ' The same choice for missile 2, using its own distances and its own seeking flag.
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

            ' When both missiles pick the same enemy, missile 1 moves to the next index: both at 2
            ' gives target1 3. Both at 0 makes target1 1, and both at 4 gives 5, which no steering
            ' test below matches.
            If target1 = target2 Then
                target1 = target1 + 1
            End If

            ' Steering sets the missile's vertical velocity to 8 toward its target's Y. An exact Y
            ' match, or target 0, leaves the velocity as it was. Horizontal motion comes only from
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


            ' A missile 1 hit starts missleexplosion1 at the missile's position and parks the
            ' missile with all motion zeroed. Damage is not applied here but by the explosion
            ' overlap below. Clearing the shared misslecheck stops target selection for both
            ' missiles.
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

            ' The same handling for missile 2 with missleexplosion2. It also clears the shared
            ' misslecheck.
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


            ' After frame 5 the explosion is parked, rewound to frame 0 and stopped, ready for the
            ' next hit.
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

            ' A missile passing X -22 counts as a miss: the multiplier drops to 0 and the missile
            ' is parked.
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

            ' Damage is applied on every frame the explosion overlaps an enemy: three frames of
            ' overlap with playerdmg 2 take 6 health. The missile and target are reset again here,
            ' although a hit has already parked the missile.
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

        ' A player bullet past X -23 is a miss. It resets the multiplier, refreshes its text at
        ' once, and parks the bullet at 58, which counts as free again.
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

        ' Each player bullet is tested against every enemy. A hit subtracts playerdmg, flags the
        ' popup and parks the bullet at 58, away from any enemy for the remaining tests this
        ' frame.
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


        ' Enemy bullets also damage enemies, which is how reflected shots score. Unlike player
        ' bullets, they do not change bulletcount.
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


        ' Armor softens enemy damage: armor 0 gives 2, armor 5 gives 1, and armor 12 gives about
        ' 0.59. The value is recomputed each frame before the hit tests.
        enemydmg = 2 / ((globalVariables.armor * 0.2) + 1)
        ' A hit shows a popup at the ship rising at 2 and parks the bullet at 50, which is above
        ' 20, so its enemy may fire again.
        If bullet7.CollideAgainst(Character) Then
            playerhit.Play()
            health = health - (enemydmg)
            ' Health is reduced by the unrounded value first, and only then is it rounded for the
            ' popup: 0.588 shows as 0.6. A second bullet hitting in the same frame subtracts the
            ' rounded value.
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
            health = health - (enemydmg)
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
            health = health - (enemydmg)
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
            health = health - (enemydmg)
            enemydmg = System.Math.Round(enemydmg, 1)
            playerdmgtxt.DisplayText = enemydmg
            playerdmgtxt.X = Character.X
            playerdmgtxt.Y = Character.Y
            playerdmgtxt.YVelocity = 2
            playerhitcheck = True
            bullet10.X = 50

        End If
        ' The player's popup stays up until the counter passes 5, about 51 frames, then is parked.
        If playerhitcheck = True Then
            playerhitcounter += 0.1
        End If
        If playerhitcounter > 5 Then
            playerhitcheck = False
            playerdmgtxt.X = 50
            playerdmgtxt.YVelocity = 0
            playerhitcounter = 0
        End If

        ' Ramming reverses the player's vertical velocity and adds 1 (2 for enemies 3 and 4):
        ' moving up at 10 becomes -9. The result is stored for the enemy's knockback. The test
        ' repeats on every frame of overlap.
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
        ' A knocked enemy moves opposite to the player at the stored speed plus 0.1: a player at
        ' -9 sends it off at 9.1. Its horizontal speed drops by 0.1 per frame and it spins until
        ' its flag is cleared.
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

        ' An enemy outside Y ±11 takes playerdmg on every frame it stays out. Its knock flag is
        ' cleared, so the block below stops its vertical motion.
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

        ' For an enemy that is not knocked, the horizontal speed is redrawn from 5 to 10 every
        ' frame, so its effective speed averages 7.5. Its spin and vertical motion stop, and its
        ' rotation is set back to a fixed value.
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

        ' While overlapping an enemy whose X is below 8, the player is pushed 1 unit per frame
        ' vertically away from it. With equal Y there is no push.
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
        ' Each pair of enemies is tested from both sides, so both lose playerdmg on every frame
        ' they overlap and both get an explosion flag. Death plays only in the enemy1-and-enemy2
        ' test.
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
        ' A reflected bullet is moved 2 units left of the shield and its direction reversed: +20
        ' becomes -20. It then heads back toward the enemies, where the hit tests above can damage
        ' them.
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

        ' The popup always shows playerdmg, whatever caused the damage. It jumps to the enemy and
        ' rises at 3. A new hit while it is up moves it but does not restart its timer.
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
        ' Each popup stays up until its counter passes 2, about 21 frames, and is then parked at X
        ' 50.
        If enemy1counterstr = True Then enemy1hitcounter += 0.1
        If enemy2counterstr = True Then enemy2hitcounter += 0.1
        If enemy3counterstr = True Then enemy3hitcounter += 0.1
        If enemy4counterstr = True Then enemy4hitcounter += 0.1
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

        ' Resetting health to 5 first means this block runs once per kill. The explosion position
        ' is stored before the enemy respawns at X -25 with a random Y from -7 to 10. Setting
        ' Animate on the enemy starts its own animation.
        If enemy1health <= 0 Then
            enemy1health = 5
            Death.Play()
            explosionX1 = enemy1.X
            explosionY1 = enemy1.Y
            enemy1.Animate = True

            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            ' addedscore is an Integer, so 1 + multiplier * 0.1 is rounded on assignment, with
            ' halves going to the even number. Multiplier 4 gives 1.4, scored as 1. Multiplier 5
            ' gives 1.5, scored as 2. Multiplier 9 gives 1.9, scored as 2.
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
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
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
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
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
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
            globalVariables.killcount = globalVariables.killcount + 1
            multiplier = multiplier + 1
            addedscore = 1 + (1 * (multiplier * 0.1))
            globalVariables.score = globalVariables.score + addedscore
            multipliertext.DisplayText = (multiplier * 0.1) + 1
            scoretext.DisplayText = globalVariables.score
            enemyexplosioncheck4 = True

            enemy4.X = -25
            enemy4.Y = FlatRedBallServices.Random.Next(-7, 11)
        End If

        ' When a player bullet meets an enemy bullet, only the enemy bullet is stopped and parked.
        ' The player bullet keeps flying.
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

        ' The explosion plays at the position stored at the kill, and its counter climbs while the
        ' flag is set.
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
        ' At frame 6 the explosion ends: its flag is cleared, it is rewound and parked, and its
        ' counter is reset.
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

        ' Later tests override earlier ones, so the frame is health rounded up. Health 6.4 shows
        ' frame 7 and 0.5 shows frame 1. Health above 10 passes no test and leaves the frame as it
        ' was.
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
        ' Background sprites leaving past X 22 re-enter at a random X from -35 to -26, so their
        ' returns are staggered.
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

        firethreshold1 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold2 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold3 = FlatRedBallServices.Random.Next(5, 10)
        firethreshold4 = FlatRedBallServices.Random.Next(5, 10)

        ' An enemy fires when timer.X passes its threshold, its bullet is free and the enemy is on
        ' screen between X -20 and 0. A free bullet has X above 20: parked at 30, 50 or 58, or
        ' flown past the player. Example: timer.X 6.3 fires on a draw of 5 but waits on a draw of
        ' 7.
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

        ' A reflected enemy bullet leaving past X -30 is parked at 30, which still counts as free
        ' to fire.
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

        ' Resetting the fire clock past 10 starts a new sweep from 0, so the fire windows recur.
        If timer.X > 10 Then
            timer.X = 0
        End If

        ' Win at a score of 700: half the score is added to cash, then the level's scene, texts
        ' and listed sprites are removed before moving to the results screen.
        If globalVariables.score >= 700 Then
            globalVariables.cash = globalVariables.cash + (globalVariables.score / 2)

            ' Only raises the saved level, so a player already past 5 keeps their higher level.
            If globalVariables.level <= 5 Then
                globalVariables.level = 6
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


            ' MoveToScreen marks the screen's activity as finished, so Activity stops calling
            ' CustomActivity from the next frame.
            Me.MoveToScreen(GetType(gameResults).FullName)
        End If
        ' Failure grants the same cash as a win but does not advance the level. The
        ' IsActivityFinished test skips this branch on a frame where the win branch has already
        ' moved to the results screen.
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

            Me.MoveToScreen(GetType(gameResults).FullName)

        End If

    End Sub

    ''' <summary>
    ''' Empty, so Destroy's call to it changes nothing. Cleanup happens in the two end branches of
    ''' CustomActivity.
    ''' </summary>
    Private Sub CustomDestroy()

    End Sub

    ''' <summary>
    ''' Called at the end of LoadStaticContent. Its body is empty, so no content is loaded here.
    ''' </summary>
    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


    End Sub
#End Region

End Class
