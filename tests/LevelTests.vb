Imports ConsoleApplication1.Screens
Imports Microsoft.Xna.Framework.Input

''' <summary>
''' The ten levels, run by the engine's screen manager from their start to the results screen, and
''' the weapon rules they rest on.
''' </summary>
Public Class LevelTests

    ''' <summary>Each level, its scene, the score that wins it and the level a win from level 1 opens.</summary>
    Public Shared ReadOnly Levels As New TheoryData(Of Type, String, Integer, Integer) From {
        {GetType(level1), "leveloneone", 200, 2},
        {GetType(level2), "leveltwo", 300, 3},
        {GetType(level3), "levelthree", 400, 4},
        {GetType(level4), "levelfour", 500, 5},
        {GetType(level5), "levelfive", 700, 6},
        {GetType(level6), "levelsix", 700, 7},
        {GetType(level7), "levelseven", 800, 8},
        {GetType(level8), "leveleight", 900, 9},
        {GetType(level9), "levelnine", 900, 10},
        {GetType(level10), "levelten", 1500, 8}}

    ''' <summary>
    ''' VB does not escape backslashes, so each doubled pair stays two characters; SpriteOf loads
    ''' the scene under exactly this string.
    ''' </summary>
    Private Shared Function SceneFile(ByVal scene As String) As String
        Return "Content\\levels\\" & scene & ".scnx"
    End Function

    ''' <summary>Starts the level from level 1 and lets its first frame run.</summary>
    Private Shared Sub StartLevel(ByVal levelType As Type)
        ' The shared globals carry over between tests, which run one at a time; resetting level to
        ' 1 lets the opened-level check see only what this run sets.
        globalVariables.currentship = 1
        globalVariables.level = 1
        Start(levelType)
        Frame()
    End Sub

    ''' <summary>
    ''' Runs frames, laying one sprite onto another before each, until the level ends; gives the
    ''' cash held before it.
    ''' </summary>
    Private Shared Function PlayUntilResults(ByVal scene As String, ByVal shot As String, ByVal target As String) As Integer
        ' Cash is read before any frame of play, so the caller can compare it with the payout the
        ' results step adds.
        Dim cash As Integer = globalVariables.cash
        Dim frameCount As Integer = 0
        ' The 3000-frame cap keeps a level that never ends from hanging the run; the assert after
        ' the loop then fails instead.
        While TypeOf Current() IsNot gameResults AndAlso frameCount < 3000
            ' Laying the shot onto its target before every frame sets up a collision each frame
            ' until the level closes.
            SpriteOf(SceneFile(scene), shot).X = SpriteOf(SceneFile(scene), target).X
            SpriteOf(SceneFile(scene), shot).Y = SpriteOf(SceneFile(scene), target).Y
            Frame()
            frameCount += 1
        End While
        Assert.IsType(Of gameResults)(Current())
        Return cash
    End Function

    <Theory>
    <MemberData(NameOf(Levels))>
    Public Sub AWinPaysHalfTheScoreAndOpensTheNextLevel(ByVal levelType As Type, ByVal scene As String, ByVal threshold As Integer, ByVal opened As Integer)
        StartLevel(levelType)
        ' The score starts one point short of the win, e.g. 199 on level 1 with threshold 200, so
        ' the hits of bullet1 on enemyship1 must carry it over.
        globalVariables.score = threshold - 1
        Dim cash As Integer = PlayUntilResults(scene, "bullet1", "enemyship1")
        Assert.True(globalVariables.score >= threshold)
        ' CInt rounds halves to even: a score of 301 gives 150.5 and so a payout of 150.
        Assert.Equal(CInt(cash + globalVariables.score / 2), globalVariables.cash)
        Assert.Equal(opened, globalVariables.level)
    End Sub

    <Theory>
    <MemberData(NameOf(Levels))>
    Public Sub ALossPaysHalfTheScoreAndOpensNothing(ByVal levelType As Type, ByVal scene As String, ByVal threshold As Integer, ByVal opened As Integer)
        StartLevel(levelType)
        ' The score is left as the level sets it, and bullet7 is kept on ship11 rather than on an
        ' enemy.
        Dim cash As Integer = PlayUntilResults(scene, "bullet7", "ship11")
        Assert.True(globalVariables.score < threshold)
        Assert.Equal(CInt(cash + globalVariables.score / 2), globalVariables.cash)
        ' Level stays at the 1 that StartLevel set, so a loss unlocks nothing.
        Assert.Equal(1, globalVariables.level)
    End Sub

    Private Shared Sub Place(ByVal scene As String, ByVal name As String, ByVal x As Single, ByVal y As Single)
        SpriteOf(SceneFile(scene), name).X = x
        SpriteOf(SceneFile(scene), name).Y = y
    End Sub

    <Fact>
    Public Sub Level5MissileLocksTheFarthestEnemyLeftOfX4()
        globalVariables.rocketson = True
        StartLevel(GetType(level5))
        ' For Missle1 at (15, 1), enemyship3 at x 6 lies right of 4 and is skipped; enemyship4 at
        ' about 29.2 units is farther than enemyship1 (about 28.4) and enemyship2 (about 15.5),
        ' and it lies below, hence -8.
        Place("levelfive", "Missle1", 15, 1)
        Place("levelfive", "Missle2", 15, -1)
        Place("levelfive", "enemyship1", -10, 14.5F)
        Place("levelfive", "enemyship2", 0, 5)
        Place("levelfive", "enemyship3", 6, -14)
        Place("levelfive", "enemyship4", -10, -14)
        Frame(keys:={Keys.D})
        Assert.Equal(-8, SpriteOf(SceneFile("levelfive"), "Missle1").YVelocity)
    End Sub

    <Fact>
    Public Sub Level7MissilesLockTheFarthestEnemyLeftOfX4AndSteerToIt()
        globalVariables.rocketson = True
        StartLevel(GetType(level7))
        ' enemyship3 at x 5 is skipped; for Missle1 at (15, -14) the farthest is enemyship4 at
        ' about 37.5 units, above it, and for Missle2 at (15, 14) it is enemyship5, below, hence
        ' +8 and -8.
        Place("levelseven", "Missle1", 15, -14)
        Place("levelseven", "Missle2", 15, 14)
        Place("levelseven", "enemyship1", 0, -5)
        Place("levelseven", "enemyship2", 0, 5)
        Place("levelseven", "enemyship3", 5, 10)
        Place("levelseven", "enemyship4", -10, 14)
        Place("levelseven", "enemyship5", -10, -14)
        Frame(keys:={Keys.D})
        Assert.Equal(8, SpriteOf(SceneFile("levelseven"), "Missle1").YVelocity)
        Assert.Equal(-8, SpriteOf(SceneFile("levelseven"), "Missle2").YVelocity)
    End Sub

    <Fact>
    Public Sub Level7RammedEnemy1StopsSpinningOnceItCrashesIntoEnemy2()
        StartLevel(GetType(level7))
        ' All three overlap in the first frame; moving ship11 off before the second leaves
        ' enemyship1 touching only enemyship2, whose crash must end the spin.
        Place("levelseven", "ship11", -10, 5)
        Place("levelseven", "enemyship1", -10, 5)
        Place("levelseven", "enemyship2", -10, 5)
        Frame()
        Place("levelseven", "ship11", 10, -5)
        Frame()
        Assert.Equal(0, SpriteOf(SceneFile("levelseven"), "enemyship1").RotationZVelocity)
    End Sub

    <Fact>
    Public Sub Level7ReflectedShotOnEnemy1LeavesThePlayersShotFlying()
        StartLevel(GetType(level7))
        Place("levelseven", "enemyship1", -10, 10)
        ' bullet7 sits on enemyship1 while bullet5 flies from (0, -10), apart from both, so the
        ' hit must leave bullet5 at -20 and moving left of 0.
        Place("levelseven", "bullet7", -10, 10)
        Place("levelseven", "bullet5", 0, -10)
        SpriteOf(SceneFile("levelseven"), "bullet5").XVelocity = -20
        Frame()
        Assert.Equal(-20, SpriteOf(SceneFile("levelseven"), "bullet5").XVelocity)
        Assert.True(SpriteOf(SceneFile("levelseven"), "bullet5").X < 0)
    End Sub

End Class
