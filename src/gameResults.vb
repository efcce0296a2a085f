''' <summary>
''' Results screen every level ends on: shows the level's score, kills and the cash now held, and
''' moves to levelselect when the continue button is clicked.
''' </summary>
Public Class gameResults

    Inherits Screen
    Private tool As New tools
    Private resultsScene As FlatRedBall.Scene
    Private continuebutton As FlatRedBall.Sprite
    Private cursor As FlatRedBall.Sprite
    Private scoretxt As FlatRedBall.Graphics.Text
    Private killstxt As FlatRedBall.Graphics.Text
    Private cashtxt As FlatRedBall.Graphics.Text

    Public Sub New()

        MyBase.New("gameResults")

    End Sub

    ''' <summary>
    ''' Static content is checked first, then PostInitialize and the base setup run. Objects are
    ''' created only when shouldAddToManagers is True, because CustomInitialize runs from
    ''' AddToManagers.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal shouldAddToManagers As Boolean)

        LoadStaticContent(ContentManagerName)

        PostInitialize()
        MyBase.Initialize(shouldAddToManagers)

        If (shouldAddToManagers) Then
            AddToManagers()
        End If

    End Sub

    Public Overrides Sub AddToManagers()

        MyBase.AddToManagers()
        AddToManagersBottomUp()

        CustomInitialize()

    End Sub

    Public Overrides Sub Activity(ByVal firstTimeCalled As Boolean)

        MyBase.Activity(firstTimeCalled)

        ' CustomActivity is skipped once IsActivityFinished is set.
        If Not IsActivityFinished Then
            CustomActivity(firstTimeCalled)
        End If

    End Sub

    Public Overrides Sub Destroy()
        MyBase.Destroy()
        CustomDestroy()
    End Sub

    Public Overridable Sub PostInitialize()

        Dim oldShapeManagerSuppressAdd As Boolean
        ' The suppress flag is saved, set and put back with nothing in between, so ShapeManager is
        ' left as it was found.
        oldShapeManagerSuppressAdd = FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue
        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = True

        FlatRedBall.Math.Geometry.ShapeManager.SuppressAddingOnVisibilityTrue = oldShapeManagerSuppressAdd

    End Sub

    Public Overridable Sub AddToManagersBottomUp()

    End Sub

    Public Shared Sub LoadStaticContent(ByVal contentManagerName As String)

        ' Loading with the global content manager sets a shared flag, and any later load with
        ' another manager then throws.
        If contentManagerName = FlatRedBall.FlatRedBallServices.GlobalContentManager Then
            HasBeenLoadedWithGlobalContentManager = True
        ElseIf HasBeenLoadedWithGlobalContentManager Then
            Throw New System.Exception("This type has been loaded with a Global content manager, then loaded with a non-global.  This can lead to a lot of bugs")
        End If
        CustomLoadStaticContent(contentManagerName)

    End Sub

    Private Shared HasBeenLoadedWithGlobalContentManager As Boolean = False

    Private Sub CustomInitialize()
        ' The scene is loaded first and the sprites and texts below are then fetched by name. Only
        ' the cursor and continue sprites get collision rectangles, for the click test.
        resultsScene = tool.loadScene("Content\\gameResults.scnx", ContentManagerName)
        continuebutton = tool.loadSprite("continue1")
        tool.mapCollisionRectangle(continuebutton)
        cursor = tool.loadSprite("cursor1")
        tool.mapCollisionRectangle(cursor)
        scoretxt = tool.loadText("score")
        killstxt = tool.loadText("kills")
        cashtxt = tool.loadText("cash")
    End Sub

    Private Sub CustomActivity(ByVal firstTimeCalled As Boolean)
        ' The texts are rewritten every frame from the shared values, so they show what the level
        ' left behind, such as the kills counted there.
        scoretxt.DisplayText = "Score: " & globalVariables.score
        killstxt.DisplayText = "Kills: " & globalVariables.killcount
        cashtxt.DisplayText = "Cash: $" & globalVariables.cash

        cursor.X = tool.getMouseX()
        cursor.Y = tool.getMouseY()
        ' A click counts only while the cursor sprite overlaps the continue sprite. VB's And
        ' evaluates both sides, so the click check runs every frame.
        If (cursor.CollideAgainst(continuebutton)) And tool.isLeftMouseClicked() Then
            ' CustomDestroy does nothing, so the scene, sprites and texts are removed here before
            ' the move.
            FlatRedBall.SpriteManager.RemoveScene(resultsScene, True)
            FlatRedBall.SpriteManager.RemoveSprite(continuebutton)
            FlatRedBall.SpriteManager.RemoveSprite(cursor)
            FlatRedBall.Graphics.TextManager.RemoveText(scoretxt)
            FlatRedBall.Graphics.TextManager.RemoveText(killstxt)
            FlatRedBall.Graphics.TextManager.RemoveText(cashtxt)

            MoveToScreen(GetType(levelselect).FullName)
        End If
    End Sub

    Private Sub CustomDestroy()

    End Sub

    Private Shared Sub CustomLoadStaticContent(ByVal contentManagerName As String)

    End Sub

End Class
