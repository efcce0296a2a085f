Imports FlatRedBall
Imports FlatRedBall.Input
Imports Microsoft.Xna.Framework.Input

''' <summary>
''' Each screen keeps one: it loads the screen's scene and finds sprites and texts in it by name,
''' loads sounds, and reads the keyboard and mouse.
''' </summary>
Public Class tools

    Private scene As FlatRedBall.Scene

    Public Function loadScene(ByVal file As String, ByVal contentManagerName As String) As FlatRedBall.Scene
        scene = FlatRedBallServices.Load(Of FlatRedBall.Scene)(file, contentManagerName)
        Return scene
    End Function

    Public Function loadSprite(ByVal name As String) As FlatRedBall.Sprite
        Return scene.FindSpriteByName(name)
    End Function

    Public Function loadText(ByVal name As String) As FlatRedBall.Graphics.Text
        Return scene.FindTextByName(name)
    End Function

    Public Function loadSoundEffect(ByVal name As String) As Microsoft.Xna.Framework.Audio.SoundEffect
        Return FlatRedBallServices.Load(Of Microsoft.Xna.Framework.Audio.SoundEffect)("Content\" & name)
    End Function

    ''' <summary>
    ''' Gives the sprite a collision rectangle of its own size, so CollideAgainst can hit it.
    ''' </summary>
    Public Sub mapCollisionRectangle(ByVal sprite As FlatRedBall.Sprite)
        sprite.HasCollisionRectangle = True
    End Sub

    Public Function isKeyPressed(ByVal key As Keys) As Boolean
        Return InputManager.KeyDown(key)
    End Function

    Public Function isKeyPushed(ByVal key As Keys) As Boolean
        Return InputManager.KeyPushed(key)
    End Function

    Public Function isLeftMouseClicked() As Boolean
        Return InputManager.LeftButtonPushed()
    End Function

    Public Function getMouseX() As Single
        Return InputManager.MouseWorldX()
    End Function

    Public Function getMouseY() As Single
        Return InputManager.MouseWorldY()
    End Function

    Public Sub exitGame()
        FlatRedBallServices.Game.Exit()
    End Sub

End Class
