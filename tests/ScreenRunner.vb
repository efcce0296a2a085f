Imports FlatRedBall.Screens
Imports Microsoft.Xna.Framework.Input

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the real screens through the engine's screen manager, a frame at a time, with the keyboard
''' and mouse a test hands in, and finds the sprites of the scene a screen loaded.
''' </summary>
Public Module ScreenRunner

    Public Function Current() As Screen
        Return ScreenManager.CurrentScreen
    End Function

    Public Sub Start(ByVal screenType As Type)
        ScreenManager.Start(screenType.FullName)
    End Sub

    ''' <summary>One frame with the mouse at (x, y) in world units.</summary>
    Public Sub Frame(Optional ByVal x As Single = 0, Optional ByVal y As Single = 0,
                     Optional ByVal pressed As Boolean = False, Optional ByVal keys As Keys() = Nothing)
        Dim button As ButtonState = If(pressed, ButtonState.Pressed, ButtonState.Released)
        Dim mouse As New MouseState(CInt(400 + x * 800 / 44), CInt(300 - y * 800 / 44), 0,
                                    button, ButtonState.Released, ButtonState.Released, ButtonState.Released, ButtonState.Released)
        FlatRedBallServices.Update(New KeyboardState(If(keys, {})), mouse)
        ScreenManager.Activity()
    End Sub

    Public Sub Frames(ByVal count As Integer, Optional ByVal keys As Keys() = Nothing)
        For i As Integer = 1 To count
            Frame(keys:=keys)
        Next
    End Sub

    ''' <summary>A left click at (x, y): a frame with the button up, then one with it down.</summary>
    Public Sub Click(ByVal x As Single, ByVal y As Single)
        Frame(x, y)
        Frame(x, y, True)
    End Sub

    Public Function SpriteOf(ByVal sceneFile As String, ByVal name As String) As Sprite
        Return FlatRedBallServices.Load(Of Scene)(sceneFile, Current().ContentManagerName).FindSpriteByName(name)
    End Function

End Module
