' A stand-in for the FlatRedBall engine, which no package registry serves: sprites, texts and
' scenes, and the managers that move them each frame.
Imports FlatRedBall.Graphics

Namespace FlatRedBall

    Public Class PositionedObject
        Public X, Y, XVelocity, YVelocity, XAcceleration, YAcceleration As Single
        Public RotationZ, RotationZVelocity, RotationY As Single

        Friend Overridable Sub TimedActivity(ByVal dt As Single)
            XVelocity += XAcceleration * dt
            YVelocity += YAcceleration * dt
            X += XVelocity * dt
            Y += YVelocity * dt
            RotationZ += RotationZVelocity * dt
        End Sub
    End Class

    Public Class Sprite
        Inherits PositionedObject
        Public ScaleX As Single = 1
        Public ScaleY As Single = 1
        Public HasCollisionRectangle As Boolean
        Public Animate As Boolean
        Public CurrentFrameIndex As Integer
        Private mFrameTime As Double

        Friend Overrides Sub TimedActivity(ByVal dt As Single)
            MyBase.TimedActivity(dt)
            If Not Animate Then Return
            mFrameTime += dt
            ' Frames advance at a fixed tenth of a second in this stub, with no animation chain;
            ' FlatRedBall takes each frame's length from the sprite's current animation chain.
            If mFrameTime >= 0.1 - 0.000001 Then
                mFrameTime -= 0.1
                CurrentFrameIndex += 1
            End If
        End Sub

        ''' <summary>
        ''' True when the collision rectangles of the two sprites overlap where they stand now.
        ''' </summary>
        Public Function CollideAgainst(ByVal other As Sprite) As Boolean
            Return HasCollisionRectangle AndAlso other.HasCollisionRectangle AndAlso
                System.Math.Abs(X - other.X) < ScaleX + other.ScaleX AndAlso
                System.Math.Abs(Y - other.Y) < ScaleY + other.ScaleY
        End Function
    End Class

    ''' <summary>
    ''' A blank scene: a sprite or text is made, blank and managed, the first time it is asked for.
    ''' </summary>
    Public Class Scene
        Friend ReadOnly Sprites As New Dictionary(Of String, Sprite)
        Friend ReadOnly Texts As New Dictionary(Of String, Text)

        ''' <summary>
        ''' A name the scene does not hold gives a new blank sprite at the origin, added to
        ''' SpriteManager, in this stub; in FlatRedBall a name that is not found gives Nothing.
        ''' </summary>
        Public Function FindSpriteByName(ByVal name As String) As Sprite
            If Not Sprites.ContainsKey(name) Then
                Sprites(name) = New Sprite()
                SpriteManager.Sprites.Add(Sprites(name))
            End If
            Return Sprites(name)
        End Function

        Public Function FindTextByName(ByVal name As String) As Text
            If Not Texts.ContainsKey(name) Then
                Texts(name) = New Text()
                TextManager.Texts.Add(Texts(name))
            End If
            Return Texts(name)
        End Function
    End Class

    Public Class SpriteManager
        Friend Shared ReadOnly Sprites As New List(Of Sprite)

        Public Shared Sub RemoveSprite(ByVal sprite As Sprite)
            Sprites.Remove(sprite)
        End Sub

        Public Shared Sub RemoveScene(ByVal scene As Scene, ByVal destroySprites As Boolean)
            If scene Is Nothing Then Return
            For Each sprite In scene.Sprites.Values
                RemoveSprite(sprite)
            Next
            For Each text In scene.Texts.Values
                TextManager.RemoveText(text)
            Next
        End Sub
    End Class

    Public Class TimeManager
        Public Shared CurrentTime As Double
    End Class

End Namespace

Namespace FlatRedBall.Graphics

    Public Class Text
        Inherits PositionedObject
        Public DisplayText As String
    End Class

    Public Class TextManager
        Friend Shared ReadOnly Texts As New List(Of Text)

        Public Shared Sub RemoveText(ByVal text As Text)
            Texts.Remove(text)
        End Sub
    End Class

End Namespace

Namespace FlatRedBall.Math.Geometry

    Public Class ShapeManager
        Public Shared SuppressAddingOnVisibilityTrue As Boolean
    End Class

End Namespace
