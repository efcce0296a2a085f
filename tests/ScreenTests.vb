Imports ConsoleApplication1.Screens

''' <summary>
''' The start, menu, help, level select, shop and results screens, run by the engine's screen
''' manager. The scenes are blank, so every sprite starts at the origin: a test moves the ones in
''' the way, as a scene would lay them out.
''' </summary>
Public Class ScreenTests

    <Fact>
    Public Sub SplashSetsTheStartingValuesAndMovesToMenuAfterFiveSeconds()
        ' Values unlike those splash sets, so the assert shows it resets them.
        globalVariables.cash = 500
        globalVariables.level = 7
        Start(GetType(splash))
        Frame()
        Assert.Equal({1, 1, 0, 10, 1}, {globalVariables.currentship, globalVariables.speed, globalVariables.armor, globalVariables.cash, globalVariables.level})
        ' After 1 + 298 = 299 frames splash still runs; three more take it past its switch, and
        ' the manager swaps the screen within the frame that finishes it.
        Frames(298)
        Assert.IsType(Of splash)(Current())
        Frames(3)
        Assert.IsType(Of menu)(Current())
    End Sub

    <Fact>
    Public Sub MenuClickOnPlayOpensLevelselectAndOnHelpOpensHelp()
        Start(GetType(menu))
        ' Every sprite of the blank scene sits at the origin, so a click at (-15, 10) hits nothing
        ' and the menu stays.
        Click(-15, 10)
        Assert.IsType(Of menu)(Current())
        ' Both play and help lie at the origin and play is taken; moving play to x 10 below leaves
        ' only help under the cursor.
        Click(0, 0)
        Assert.IsType(Of levelselect)(Current())

        Start(GetType(menu))
        SpriteOf("Content\\menu.scnx", "play").X = 10
        Click(0, 0)
        Assert.IsType(Of help)(Current())
    End Sub

    <Fact>
    Public Sub HelpNextOpensHelp2()
        Start(GetType(help))
        Click(0, 0)
        Assert.IsType(Of help2)(Current())
    End Sub

    <Fact>
    Public Sub Help2PlayOpensLevel1AndMenuOpensMenu()
        Start(GetType(help2))
        ' Moving menu1 off leaves play1 under the cursor, and that click opens level1; the next
        ' block does the reverse.
        SpriteOf("Content\\help2.scnx", "menu1").X = 10
        Click(0, 0)
        Assert.IsType(Of level1)(Current())

        Start(GetType(help2))
        SpriteOf("Content\\help2.scnx", "play1").X = 10
        Click(0, 0)
        Assert.IsType(Of menu)(Current())
    End Sub

    ''' <summary>
    ''' Clears every icon off the bullet's path, puts one icon in it and fires from the ship at the
    ''' origin.
    ''' </summary>
    Private Sub ShootAt(ByVal icon As String)
        Start(GetType(levelselect))
        ' Every icon goes to y -15, off the line the bullet flies from the ship at the origin;
        ' only the chosen one returns onto it at (10, 0), and 30 frames give the bullet time to
        ' reach it.
        For Each name In {"Level1icon1", "Level2icon1", "Level3icon1", "Level4icon1", "Level5icon1", "Level6icon1",
                          "Level7icon1", "Level8icon1", "Level9icon1", "Level10icon1", "customization1"}
            SpriteOf("Content\\levels\\levelselect.scnx", name).Y = -15
        Next
        SpriteOf("Content\\levels\\levelselect.scnx", icon).X = 10
        SpriteOf("Content\\levels\\levelselect.scnx", icon).Y = 0
        Click(0, 0)
        Frames(30)
    End Sub

    <Fact>
    Public Sub LevelselectOpensUnlockedLevelsAndTheShopButNotLockedLevels()
        ' With level 2 unlocked, level 2 opens, but level 3, still locked, leaves the level select
        ' running.
        globalVariables.level = 2
        ShootAt("Level2icon1")
        Assert.IsType(Of level2)(Current())

        ShootAt("Level3icon1")
        Assert.IsType(Of levelselect)(Current())

        ShootAt("customization1")
        Assert.IsType(Of customization)(Current())
    End Sub

    Private Const Shop As String = "Content\\levels\\customization.scnx"

    ''' <summary>Opens the shop with its buttons apart, as the scene lays them out.</summary>
    Private Sub OpenShop()
        Start(GetType(customization))
        ' Spread apart: addbutton1 at (10, 0), addbutton2 at (0, 5), addbutton3 at (0, -5), menu1
        ' at (-10, 0) and rocketbutton1 at (-10, 10), so a click lands on one alone.
        SpriteOf(Shop, "addbutton1").X = 10
        SpriteOf(Shop, "addbutton2").Y = 5
        SpriteOf(Shop, "addbutton3").Y = -5
        SpriteOf(Shop, "menu1").X = -10
        SpriteOf(Shop, "rocketbutton1").X = -10
        SpriteOf(Shop, "rocketbutton1").Y = 10
    End Sub

    <Fact>
    Public Sub ShopSellsAnUpgradeOnlyForEnoughCashAtTheSamePriceAfterReentry()
        globalVariables.damage = 0
        globalVariables.cash = 10
        OpenShop()
        ' The first damage upgrade costs 1 (10 to 9), the second 4 (9 to 5), even after reopening
        ' the shop; with 2 cash the next is refused and nothing changes.
        Click(10, 0)
        Assert.Equal(1, globalVariables.damage)
        Assert.Equal(9, globalVariables.cash)

        OpenShop()
        Click(10, 0)
        Assert.Equal(2, globalVariables.damage)
        Assert.Equal(5, globalVariables.cash)

        globalVariables.cash = 2
        OpenShop()
        Click(10, 0)
        Assert.Equal(2, globalVariables.damage)
        Assert.Equal(2, globalVariables.cash)
    End Sub

    <Fact>
    Public Sub ShopSellsTheLauncherOnceAndMenuGoesBack()
        globalVariables.rockets = False
        globalVariables.rocketson = False
        globalVariables.cash = 300
        OpenShop()
        Click(-10, 10)
        Assert.True(globalVariables.rockets)
        Assert.True(globalVariables.rocketson)
        Assert.Equal(0, globalVariables.cash)

        globalVariables.cash = 300
        OpenShop()
        ' With the launcher already owned, a second click charges nothing.
        Click(-10, 10)
        Assert.Equal(300, globalVariables.cash)

        ' (-10, 0) is where OpenShop put menu1.
        Click(-10, 0)
        Assert.IsType(Of menu)(Current())
    End Sub

    <Fact>
    Public Sub ResultsContinueOpensLevelselect()
        Start(GetType(gameResults))
        SpriteOf("Content\\gameResults.scnx", "continue1").X = 10
        ' continue1 was moved to x 10, so the click at the origin opens nothing and the one at
        ' (10, 0) does.
        Click(0, 0)
        Assert.IsType(Of gameResults)(Current())
        Click(10, 0)
        Assert.IsType(Of levelselect)(Current())
    End Sub

End Class
