' A stand-in for the FlatRedBall engine, which no package registry serves: start-up, content,
' the per-frame step and drawing. Scene files, art, sounds and songs are not shipped, so loading
' gives blank placeholders: a blank scene, a silent sound and a short silent song.
Imports FlatRedBall.Graphics
Imports FlatRedBall.Input
Imports Microsoft.Xna.Framework
Imports Microsoft.Xna.Framework.Audio
Imports Microsoft.Xna.Framework.Graphics
Imports Microsoft.Xna.Framework.Input
Imports Microsoft.Xna.Framework.Media

Namespace FlatRedBall

    Public Class FlatRedBallServices
        Public Shared ReadOnly Random As New System.Random()
        Public Const GlobalContentManager As String = "Global"
        ''' <summary>The game's fixed step, in seconds.</summary>
        Public Const FrameTime As Single = 1.0F / 60
        ''' <summary>The camera shows X from -22 to 22.</summary>
        Public Const ViewWidth As Single = 44

        Public Shared Game As Game
        Private Shared mSpriteBatch As SpriteBatch
        Private Shared mBlank As Texture2D
        Private Shared ReadOnly mContent As New Dictionary(Of String, Object)

        Public Shared Sub InitializeFlatRedBall(ByVal game As Game, ByVal graphics As GraphicsDeviceManager)
            FlatRedBallServices.Game = game
            mSpriteBatch = New SpriteBatch(game.GraphicsDevice)
            mBlank = New Texture2D(game.GraphicsDevice, 1, 1)
            mBlank.SetData({Color.White})
        End Sub

        Public Shared Function Load(Of T)(ByVal name As String) As T
            Return Load(Of T)(name, GlobalContentManager)
        End Function

        ''' <summary>
        ''' Loads once per content manager and name; later loads give the same object.
        ''' </summary>
        Public Shared Function Load(Of T)(ByVal name As String, ByVal contentManagerName As String) As T
            Dim key As String = contentManagerName & "|" & name
            If Not mContent.ContainsKey(key) Then
                If GetType(T) Is GetType(Scene) Then
                    mContent(key) = New Scene()
                ElseIf GetType(T) Is GetType(SoundEffect) Then
                    mContent(key) = New SoundEffect(New Byte(1) {}, 22050, AudioChannels.Mono)
                Else
                    mContent(key) = Song.FromUri(name, New Uri(IO.Path.Combine(AppContext.BaseDirectory, "silence.ogg")))
                End If
            End If
            Return CType(mContent(key), T)
        End Function

        Friend Shared Sub Unload(ByVal contentManagerName As String)
            For Each key In mContent.Keys.Where(Function(k) k.StartsWith(contentManagerName & "|")).ToList()
                mContent.Remove(key)
            Next
        End Sub

        Public Shared Sub Update(ByVal gameTime As GameTime)
            Update(Keyboard.GetState(), Mouse.GetState())
        End Sub

        ''' <summary>
        ''' One frame: takes this frame's keyboard and mouse, then moves every sprite and text; the
        ''' screen manager then runs the screen and moves the clock on.
        ''' </summary>
        Public Shared Sub Update(ByVal keyboard As KeyboardState, ByVal mouse As MouseState)
            FrameworkDispatcher.Update()
            InputManager.Update(keyboard, mouse)
            For Each sprite In SpriteManager.Sprites
                sprite.TimedActivity(FrameTime)
            Next
            For Each text In TextManager.Texts
                text.TimedActivity(FrameTime)
            Next
        End Sub

        ''' <summary>
        ''' Draws each sprite as a plain box where it stands; texts are not drawn, as there is no font.
        ''' </summary>
        Public Shared Sub Draw()
            Dim device As GraphicsDevice = Game.GraphicsDevice
            Dim unit As Single = device.Viewport.Width / ViewWidth
            device.Clear(Color.Black)
            mSpriteBatch.Begin()
            For Each sprite In SpriteManager.Sprites
                Dim box As New Rectangle(CInt(device.Viewport.Width / 2 + (sprite.X - sprite.ScaleX) * unit),
                                         CInt(device.Viewport.Height / 2 - (sprite.Y + sprite.ScaleY) * unit),
                                         CInt(2 * sprite.ScaleX * unit), CInt(2 * sprite.ScaleY * unit))
                mSpriteBatch.Draw(mBlank, box, Color.White * 0.3F)
            Next
            mSpriteBatch.End()
        End Sub
    End Class

End Namespace

Namespace FlatRedBall.Input

    ''' <summary>
    ''' The keyboard and mouse of this frame; every answer is the same for all calls in one frame.
    ''' </summary>
    Public Class InputManager
        Private Shared mKeyboard, mLastKeyboard As KeyboardState
        Private Shared mMouse, mLastMouse As MouseState

        Friend Shared Sub Update(ByVal keyboard As KeyboardState, ByVal mouse As MouseState)
            mLastKeyboard = mKeyboard
            mLastMouse = mMouse
            mKeyboard = keyboard
            mMouse = mouse
        End Sub

        Public Shared Function KeyDown(ByVal key As Keys) As Boolean
            Return mKeyboard.IsKeyDown(key)
        End Function

        Public Shared Function KeyPushed(ByVal key As Keys) As Boolean
            Return mKeyboard.IsKeyDown(key) AndAlso Not mLastKeyboard.IsKeyDown(key)
        End Function

        Public Shared Function LeftButtonPushed() As Boolean
            Return mMouse.LeftButton = ButtonState.Pressed AndAlso mLastMouse.LeftButton = ButtonState.Released
        End Function

        Public Shared Function MouseWorldX() As Single
            Return (mMouse.X - ScreenWidth / 2.0F) * FlatRedBallServices.ViewWidth / ScreenWidth
        End Function

        Public Shared Function MouseWorldY() As Single
            Return (ScreenHeight / 2.0F - mMouse.Y) * FlatRedBallServices.ViewWidth / ScreenWidth
        End Function

        Private Shared ReadOnly Property ScreenWidth As Integer
            Get
                Return If(FlatRedBallServices.Game Is Nothing, 800, FlatRedBallServices.Game.GraphicsDevice.Viewport.Width)
            End Get
        End Property

        Private Shared ReadOnly Property ScreenHeight As Integer
            Get
                Return If(FlatRedBallServices.Game Is Nothing, 600, FlatRedBallServices.Game.GraphicsDevice.Viewport.Height)
            End Get
        End Property
    End Class

End Namespace
