''' <summary>
''' A FlatRedBall screen where the player spends shared cash on damage, speed and armor upgrades and
''' a one-time rocket launcher, then returns to the menu. Initialize runs AddToManagers, which calls
''' CustomInitialize to fetch the scene's sprites and texts by name and to price each upgrade from
''' the levels held in globalVariables. Each frame, Activity calls CustomActivity. It tracks the
''' mouse, places level overlays on the ship, shows hover tooltips and applies purchases by writing
''' new levels, cash and rocket flags back to globalVariables. Clicking the menu sprite removes this
''' screen's scene, sprites and texts and moves to the menu screen.
''' </summary>
Public Class customization
	Inherits FlatRedBall.Screens.Screen

	''' <summary>
	''' Every sprite and text lookup, mouse read and collision rectangle on this screen goes through
	''' this helper.
	''' </summary>
	Private tool As New tools

	Dim customizationscreen As FlatRedBall.Scene
	Dim cursor As FlatRedBall.Sprite
	Dim ship1, ship11, customizationbg, damagebar, speedbar, armorbar, addbutton1, addbutton2, addbutton3, rocketbutton, menu As FlatRedBall.Sprite
	''' <summary>
	''' armor1-5, damage1-5 and speed1-5 are tiered overlays: for each stat, at most one is moved
	''' onto Character each frame, chosen by level band, and the rest are parked at X = 50.
	''' </summary>
	Dim Character, armor1, armor2, armor3, armor4, armor5, damage1, damage2, damage3, damage4, damage5 As FlatRedBall.Sprite
	Dim speed1, speed2, speed3, speed4, speed5 As FlatRedBall.Sprite
	Dim rocketlauncher As FlatRedBall.Sprite
	Dim tooltipbg As FlatRedBall.Sprite
	Dim damagetxt, speedtxt, armortxt, cashtxt, tooltiptxt As FlatRedBall.Graphics.Text

	''' <summary>
	''' The three *collide flags record which add button claimed the hover this frame and gate its
	''' purchase. The *recal flags defer price updates until after the stat bars are set.
	''' rocketsbought mirrors globalVariables.rockets locally.
	''' </summary>
	Dim rocketsbought, cursorcollide, damagecollide, speedcollide, armorcollide, tooltipcalled, armorrecal, dmgrecal, spdrecal As Boolean
	''' <summary>
	''' Current prices, shown in the tooltips and deducted from globalVariables.cash on purchase.
	''' </summary>
	Dim dmgcost, spdcost, armorcost, rocketcost As Integer
	Dim shot1, shot2 As Microsoft.Xna.Framework.Audio.SoundEffect
	Dim shot As Integer

	''' <summary>
	''' Shared across instances: once static content has been loaded under the global content
	''' manager, any later load under a different manager throws.
	''' </summary>
	Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

	Public Sub New()
		MyBase.New("customization")
	End Sub

	''' <summary>
	''' Order matters: static content loads first, then the base setup. CustomInitialize runs inside
	''' AddToManagers, so when shouldAddToManagers is False no sprites are loaded and CustomActivity
	''' must not run.
	''' </summary>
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

	Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)
		' Both paused branches are empty, so pausing changes nothing here; base Activity still
		' runs every frame.
		If Not IsPaused Then
		Else
		End If
		MyBase.Activity(firstTimeCalled)
		' Custom logic runs after the base update and is skipped once the screen reports its
		' activity finished.
		If Not IsActivityFinished Then
			CustomActivity(firstTimeCalled)
		End If
	End Sub

	Public Overrides Sub Destroy()
		' CustomDestroy is empty, so this screen adds no cleanup of its own here; its sprites and
		' texts are removed in the menu-click branch of CustomActivity.
		MyBase.Destroy()
		CustomDestroy()
	End Sub

	Public Overridable Sub PostInitialize()
		' The flag is set and then restored to its saved value with nothing in between, so on
		' return it holds what it held on entry.
		Dim oldShapeManagerSuppressAdd As Boolean = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
		FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True
		FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd
	End Sub

	Public Overridable Sub AddToManagersBottomUp()
	End Sub

	Public Overridable Sub ConvertToManuallyUpdated()
	End Sub

	''' <summary>
	''' The content-manager check runs before CustomLoadStaticContent, so a rejected load loads
	''' nothing.
	''' </summary>
	Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)
		If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
			HasBeenLoadedWithGlobalContentManager = True
		ElseIf HasBeenLoadedWithGlobalContentManager Then
			Throw New Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
		End If
		CustomLoadStaticContent(contentManagerName)
	End Sub

	<Obsolete("Use GetFile instead")>
	Public Shared Function GetStaticMember(ByVal memberName As String) As Object
		Return Nothing
	End Function

	''' <summary>
	''' Always returns Nothing; no file or member lookup is done for this screen.
	''' </summary>
	Public Shared Function GetFile(ByVal memberName As String) As Object
		Return Nothing
	End Function

	Private Function GetMember(ByVal memberName As String) As Object
		Return Nothing
	End Function

	Private Sub CustomInitialize()

		' The scene loads first, ahead of the sprite and text lookups by name that follow.
		customizationscreen = tool.loadScene("Content\\levels\\customization.scnx", ContentManagerName)
		cursor = tool.loadSprite("cursor1")
		' Only the cursor, the three add buttons, the menu sprite and the rocket button get
		' collision rectangles, because those are the only sprites CustomActivity tests with
		' CollideAgainst.
		tool.mapCollisionRectangle(cursor)
		' Character, not ship11, is the anchor that the overlays and the rocket launcher follow.
		Character = tool.loadSprite("ship11")
		ship11 = tool.loadSprite("ship111")
		damagebar = tool.loadSprite("statbar1")
		speedbar = tool.loadSprite("statbar2")
		armorbar = tool.loadSprite("statbar3")
		addbutton1 = tool.loadSprite("addbutton1")
		tool.mapCollisionRectangle(addbutton1)
		addbutton2 = tool.loadSprite("addbutton2")
		tool.mapCollisionRectangle(addbutton2)
		addbutton3 = tool.loadSprite("addbutton3")
		tool.mapCollisionRectangle(addbutton3)
		customizationbg = tool.loadSprite("customizationscreen01")
		menu = tool.loadSprite("menu1")
		tool.mapCollisionRectangle(menu)
		rocketbutton = tool.loadSprite("rocketbutton1")
		tool.mapCollisionRectangle(rocketbutton)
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
		rocketlauncher = tool.loadSprite("rocketlauncher1")
		tooltipbg = tool.loadSprite("tooltipbg1")
		' The shot sounds load through FlatRedBallServices directly rather than through the tool
		' helper; CustomActivity plays one of them on each click.
		shot1 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//shot1")
		shot2 = FlatRedBall.FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("content//levels//shot2")
		damagetxt = tool.loadText("Damagetxt")
		speedtxt = tool.loadText("Speedtxt")
		armortxt = tool.loadText("Armortxt")
		cashtxt = tool.loadText("cash")
		tooltiptxt = tool.loadText("tooltiptxt")

		' Animation is turned off so that CurrentFrameIndex, set by hand each frame, picks the
		' frame shown.
		rocketbutton.Animate = False
		' Seeded from saved state, so a launcher bought earlier keeps the button in its bought
		' frame.
		rocketsbought = globalVariables.rockets
		damagebar.Animate = False
		speedbar.Animate = False
		armorbar.Animate = False
		addbutton1.Animate = False
		addbutton2.Animate = False
		addbutton3.Animate = False

		' Entry prices are squared, as after a purchase. Speed uses the level itself while damage
		' and armor use level + 1, so damage 2 costs 9 and speed 2 costs 4.
		spdcost = (globalVariables.speed) ^ 2
		armorcost = (globalVariables.armor + 1) ^ 2
		dmgcost = (globalVariables.damage + 1) ^ 2
		' The rocket price is fixed and charged only once.
		rocketcost = 300

		' Frame 1 is the idle rocket button; CustomActivity switches it to 0 on hover and to 2
		' once bought.
		rocketbutton.CurrentFrameIndex = 1

	End Sub

	Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)

		' The cursor sprite follows the mouse so its collision rectangle can be tested against the
		' buttons.
		cursor.X = tool.getMouseX()
		cursor.Y = tool.getMouseY()
		shot = FlatRedBall.FlatRedBallServices.Random.Next(1, 3)

		' shot < 2 selects shot1, and any other value plays shot2, so exactly one sound plays per
		' click.
		If tool.isLeftMouseClicked() And shot < 2 Then
			shot1.Play()
		ElseIf tool.isLeftMouseClicked() Then
			shot2.Play()
		End If

		' This is written before the purchase checks below, so a purchase shows in the cash text
		' on the next frame.
		cashtxt.DisplayText = "Cash: $" & globalVariables.cash

		' Level bands pick one overlay per stat: 1-2 tier 1, 3-5 tier 2, 6-8 tier 3, 9-11 tier 4,
		' 12-16 tier 5; level 0 or anything above 16 shows none. For example, armor 7 puts armor3
		' on the ship and parks the other four at X = 50.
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

		' Damage overlays use the same bands as armor.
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

		' Speed overlays use the same bands as well.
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

		' cursorcollide lets the first add button in check order that the cursor overlaps claim
		' the highlight and tooltip. Every non-hover branch clears it, so a later button is
		' blocked only when an earlier one claimed the hover in the same frame.
		If cursor.CollideAgainst(addbutton1) And cursorcollide = False Then
			addbutton1.CurrentFrameIndex = 1
			cursorcollide = True
			damagecollide = True
			' The tooltip is offset by +5 in X and Y from the hovered button and shows that
			' button's current price.
			tooltipbg.Y = addbutton1.Y + 5
			tooltipbg.X = addbutton1.X + 5
			tooltiptxt.X = tooltipbg.X
			tooltiptxt.Y = tooltipbg.Y
			tooltiptxt.DisplayText = "Cost: $" & dmgcost
			tooltipcalled = True
		Else
			addbutton1.CurrentFrameIndex = 0
			cursorcollide = False
			damagecollide = False
		End If

		If cursor.CollideAgainst(addbutton2) And cursorcollide = False Then
			addbutton2.CurrentFrameIndex = 1
			cursorcollide = True
			speedcollide = True
			tooltipbg.Y = addbutton2.Y + 5
			tooltipbg.X = addbutton2.X + 5
			tooltiptxt.X = tooltipbg.X
			tooltiptxt.Y = tooltipbg.Y
			tooltiptxt.DisplayText = "Cost: $" & spdcost
			tooltipcalled = True
		Else
			addbutton2.CurrentFrameIndex = 0
			cursorcollide = False
			speedcollide = False
		End If

		If cursor.CollideAgainst(addbutton3) And cursorcollide = False Then
			addbutton3.CurrentFrameIndex = 1
			cursorcollide = True
			armorcollide = True
			tooltipbg.Y = addbutton3.Y + 5
			tooltipbg.X = addbutton3.X + 5
			tooltiptxt.X = tooltipbg.X
			tooltiptxt.Y = tooltipbg.Y
			tooltiptxt.DisplayText = "Cost: $" & armorcost
			tooltipcalled = True
		Else
			addbutton3.CurrentFrameIndex = 0
			cursorcollide = False
			armorcollide = False
		End If

		' tooltipcalled is cleared only when no add button is hovered, so the next step parks the
		' tooltip; the rocket check later in the frame can still move it back.
		If Not cursor.CollideAgainst(addbutton1) And Not cursor.CollideAgainst(addbutton2) And Not cursor.CollideAgainst(addbutton3) Then
			tooltipcalled = False
		End If

		If tooltipcalled = False Then
			tooltipbg.X = 50
			tooltiptxt.X = 50
		End If

		' A purchase needs the hover claimed this frame, enough cash and a level of at most 15, so
		' levels cap at 16. For example, damage 2 with price 9 and cash 20 becomes damage 3 with
		' cash 11, and the recalculation below sets the price to 16.
		If cursor.CollideAgainst(addbutton1) And tool.isLeftMouseClicked() And globalVariables.damage <= 15 And damagecollide = True And globalVariables.cash >= dmgcost Then
			globalVariables.damage += 1
			dmgrecal = True
			globalVariables.cash -= dmgcost
		End If

		' Speed's price uses the level itself: at speed 2 it costs 4, and after the purchase
		' (speed 3) it becomes 9.
		If cursor.CollideAgainst(addbutton2) And tool.isLeftMouseClicked() And globalVariables.speed <= 15 And speedcollide = True And globalVariables.cash >= spdcost Then
			globalVariables.speed += 1
			spdrecal = True
			globalVariables.cash -= spdcost
		End If

		If cursor.CollideAgainst(addbutton3) And tool.isLeftMouseClicked() And globalVariables.armor <= 15 And armorcollide = True And globalVariables.cash >= armorcost Then
			globalVariables.armor += 1
			armorrecal = True
			globalVariables.cash -= armorcost
		End If

		' Bar frames follow the levels directly; speed's frame is offset by one.
		armorbar.CurrentFrameIndex = globalVariables.armor
		speedbar.CurrentFrameIndex = globalVariables.speed - 1
		damagebar.CurrentFrameIndex = globalVariables.damage

		' Prices are recomputed after the purchase checks, and each stat is checked once per
		' frame, so a frame buys at most one level per stat, at the old price.
		If dmgrecal Then
			dmgcost = (globalVariables.damage + 1) ^ 2
			dmgrecal = False
		End If
		If spdrecal Then
			spdcost = (globalVariables.speed) ^ 2
			spdrecal = False
		End If
		If armorrecal Then
			armorcost = (globalVariables.armor + 1) ^ 2
			armorrecal = False
		End If

		' This runs after the tooltip is parked, so the rocket tooltip reuses the same sprites and
		' is still placed this frame. The background is unrotated here and turned 3.14 radians
		' about Y otherwise, which includes while an add-button tooltip shows.
		If cursor.CollideAgainst(rocketbutton) And rocketsbought = False Then

			rocketbutton.CurrentFrameIndex = 0
			tooltipbg.Y = rocketbutton.Y + 3
			tooltipbg.X = rocketbutton.X + (-6)
			tooltipbg.RotationY = 0
			tooltiptxt.X = tooltipbg.X
			tooltiptxt.Y = tooltipbg.Y
			tooltiptxt.DisplayText = "Cost: $" & rocketcost
			tooltipcalled = True
		Else
			rocketbutton.CurrentFrameIndex = 1
			tooltipbg.RotationY = 3.14F
		End If

		' Buying sets both the saved rockets and rocketson flags and charges the fixed price once;
		' rocketsbought then blocks the hover tooltip and any repeat purchase.
		If cursor.CollideAgainst(rocketbutton) And tool.isLeftMouseClicked() And globalVariables.cash >= rocketcost And rocketsbought = False Then
			globalVariables.rockets = True
			rocketsbought = True
			globalVariables.rocketson = True
			globalVariables.cash -= rocketcost
		End If

		' Applied after the hover branch, so the bought frame overrides frames 0 and 1.
		If rocketsbought Then
			rocketbutton.CurrentFrameIndex = 2
		End If
		' The launcher follows Character only once rockets are owned; otherwise this code leaves
		' it where it is.
		If globalVariables.rockets Then
			rocketlauncher.X = Character.X
			rocketlauncher.Y = Character.Y
		End If
		' Leaving removes the scene and the listed sprites and texts from the managers before
		' switching to the menu screen by its type's full name.
		If cursor.CollideAgainst(menu) And tool.isLeftMouseClicked() Then
			FlatRedBall.SpriteManager.RemoveScene(customizationscreen, True)
			FlatRedBall.SpriteManager.RemoveSprite(cursor)
			FlatRedBall.SpriteManager.RemoveSprite(ship1)
			FlatRedBall.SpriteManager.RemoveSprite(ship11)
			FlatRedBall.SpriteManager.RemoveSprite(menu)
			FlatRedBall.SpriteManager.RemoveSprite(addbutton1)
			FlatRedBall.SpriteManager.RemoveSprite(addbutton2)
			FlatRedBall.SpriteManager.RemoveSprite(addbutton3)
			FlatRedBall.SpriteManager.RemoveSprite(rocketbutton)
			FlatRedBall.SpriteManager.RemoveSprite(customizationbg)
			FlatRedBall.SpriteManager.RemoveSprite(damagebar)
			FlatRedBall.SpriteManager.RemoveSprite(speedbar)
			FlatRedBall.SpriteManager.RemoveSprite(armorbar)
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
			FlatRedBall.SpriteManager.RemoveSprite(rocketlauncher)
			FlatRedBall.SpriteManager.RemoveSprite(tooltipbg)
			FlatRedBall.Graphics.TextManager.RemoveText(damagetxt)
			FlatRedBall.Graphics.TextManager.RemoveText(speedtxt)
			FlatRedBall.Graphics.TextManager.RemoveText(armortxt)
			FlatRedBall.Graphics.TextManager.RemoveText(cashtxt)
			FlatRedBall.Graphics.TextManager.RemoveText(tooltiptxt)
			MoveToScreen(GetType(menu).FullName)
		End If


	End Sub

	Private Sub CustomDestroy()


	End Sub

	Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)


	End Sub

End Class
