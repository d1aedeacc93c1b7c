' Stand-in for Managed DirectX's Microsoft.DirectX.DirectSound: there is no sound device here.
' A SecondaryBuffer reads the WAV file's header and plays nothing, but keeps real time: its
' WritePosition moves at the file's byte rate from Play on, and Status.Playing holds from Play
' until the end of the data or Stop. Only the members that the program calls are here.
Imports System.IO

Namespace Global.Microsoft.DirectX.DirectSound

    Public Enum CooperativeLevel
        Priority = 2
    End Enum

    Public Enum BufferPlayFlags
        [Default] = 0
    End Enum

    Public Class Device
        Public Sub SetCooperativeLevel(ByVal owner As IntPtr, ByVal level As CooperativeLevel)
        End Sub
    End Class

    Public Class BufferDescription
        Public Property ControlPositionNotify As Boolean
        Public Property CanGetCurrentPosition As Boolean
        Public Property StaticBuffer As Boolean
        Public Property LocateInSoftware As Boolean
        Public Property StickyFocus As Boolean
        Public Property GlobalFocus As Boolean
        Public Property ControlPan As Boolean
    End Class

    Public Class BufferCaps
        Public BufferBytes As Integer
    End Class

    Public Class BufferStatus
        Public Playing As Boolean
    End Class

    Public Class SecondaryBuffer
        Implements IDisposable

        Private ReadOnly ByteRate As Integer
        Private ReadOnly Clock As New Diagnostics.Stopwatch()
        Private StartPosition As Integer
        Public ReadOnly Caps As New BufferCaps()

        Public Sub New(ByVal fileName As String, ByVal description As BufferDescription, ByVal parent As Device)
            Using br As New BinaryReader(File.OpenRead(fileName))
                br.BaseStream.Seek(28, SeekOrigin.Begin)
                ByteRate = br.ReadInt32()
                br.BaseStream.Seek(40, SeekOrigin.Begin)
                Caps.BufferBytes = br.ReadInt32()
            End Using
        End Sub

        Public Sub SetCurrentPosition(ByVal newPosition As Integer)
            StartPosition = newPosition
        End Sub

        Public Sub Play(ByVal priority As Integer, ByVal flags As BufferPlayFlags)
            Clock.Restart()
        End Sub

        Public ReadOnly Property WritePosition As Integer
            Get
                Return CInt(Math.Min(Caps.BufferBytes, StartPosition + Clock.Elapsed.TotalSeconds * ByteRate))
            End Get
        End Property

        Public ReadOnly Property Status As BufferStatus
            Get
                Return New BufferStatus With {.Playing = Clock.IsRunning AndAlso WritePosition < Caps.BufferBytes}
            End Get
        End Property

        Public Sub [Stop]()
            Clock.Stop()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Clock.Stop()
        End Sub
    End Class

End Namespace
