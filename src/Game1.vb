Imports FlatRedBall
Imports Microsoft.Xna.Framework

''' <summary>
''' The game: starts FlatRedBall and the screens at splash, then runs the current screen once a
''' frame.
''' </summary>
Public Class Game1
    Inherits Microsoft.Xna.Framework.Game

    Private graphics As GraphicsDeviceManager

    Public Sub New()
        graphics = New GraphicsDeviceManager(Me)
        IsMouseVisible = True
    End Sub

    Protected Overrides Sub Initialize()
        ' FlatRedBall is set up with this game and its graphics manager first, and only after that
        ' is the splash screen started.
        FlatRedBallServices.InitializeFlatRedBall(Me, graphics)
        ScreenManager.Start(GetType(splash).FullName)
        MyBase.Initialize()
    End Sub

    Protected Overrides Sub Update(ByVal gameTime As GameTime)
        ' Engine state is updated before the current screen's activity runs, so screens read this
        ' frame's input and time.
        FlatRedBallServices.Update(gameTime)
        ScreenManager.Activity()
        MyBase.Update(gameTime)
    End Sub

    Protected Overrides Sub Draw(ByVal gameTime As GameTime)
        FlatRedBallServices.Draw()
        MyBase.Draw(gameTime)
    End Sub

    Public Shared Sub Main()
        ' Using disposes the game after Run returns.
        Using game As New Game1()
            game.Run()
        End Using
    End Sub

End Class
