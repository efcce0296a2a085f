' A stand-in for the FlatRedBall engine, which no package registry serves: the screens and the
' screen manager that runs them.
Namespace FlatRedBall.Screens

    Public Class Screen
        Private ReadOnly mContentManagerName As String
        Private mIsActivityFinished As Boolean
        Friend NextScreen As String

        Public Sub New(ByVal contentManagerName As String)
            mContentManagerName = contentManagerName
        End Sub

        Public ReadOnly Property ContentManagerName As String
            Get
                Return mContentManagerName
            End Get
        End Property

        Public ReadOnly Property IsPaused As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property IsActivityFinished As Boolean
            Get
                Return mIsActivityFinished
            End Get
        End Property

        Public Overridable Sub Initialize(ByVal addToManagers As Boolean)
        End Sub

        Public Overridable Sub AddToManagers()
        End Sub

        Public Overridable Sub Activity(ByVal firstTimeCalled As Boolean)
        End Sub

        Public Overridable Sub Destroy()
            FlatRedBallServices.Unload(mContentManagerName)
        End Sub

        ''' <summary>
        ''' Marks this screen finished and names the next one; the last call of a frame wins.
        ''' </summary>
        Public Sub MoveToScreen(ByVal screenType As String)
            mIsActivityFinished = True
            NextScreen = screenType
        End Sub
    End Class

    ''' <summary>
    ''' Runs one screen at a time: once a frame the current screen's Activity, and when it is
    ''' finished, the next screen in its place.
    ''' </summary>
    Public Class ScreenManager
        Private Shared mFirstTimeCalled As Boolean

        Public Shared Property CurrentScreen As Screen

        Public Shared Sub Start(ByVal screenType As String)
            Load(screenType)
        End Sub

        ''' <summary>
        ''' Runs the current screen for one frame and moves the clock on; a finished screen is
        ''' destroyed and the next one started, to run from the next frame.
        ''' </summary>
        Public Shared Sub Activity()
            CurrentScreen.Activity(mFirstTimeCalled)
            mFirstTimeCalled = False
            TimeManager.CurrentTime += FlatRedBallServices.FrameTime
            If CurrentScreen.IsActivityFinished Then
                CurrentScreen.Destroy()
                Load(CurrentScreen.NextScreen)
            End If
        End Sub

        Private Shared Sub Load(ByVal screenType As String)
            Dim found As Type = Nothing
            For Each loaded In AppDomain.CurrentDomain.GetAssemblies()
                found = If(found, loaded.GetType(screenType))
            Next
            CurrentScreen = CType(Activator.CreateInstance(found), Screen)
            Console.WriteLine("screen: " & CurrentScreen.ContentManagerName)
            TimeManager.CurrentTime = 0
            mFirstTimeCalled = True
            CurrentScreen.Initialize(True)
        End Sub
    End Class

End Namespace
