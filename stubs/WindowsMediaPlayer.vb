' Stand-in for the Windows Media Player control (AxWMPLib/WMPLib), which no package serves and
' which is a renderer: it plays no sound but keeps time as the player would. A track's duration
' is read from the file with TagLibSharp; the position runs with the clock while playing.
Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsMediaEnded = 8
    End Enum

    Public Class WMPMedia
        Public ReadOnly Property sourceURL As String
        Public ReadOnly Property duration As Double

        Public Sub New(ByVal url As String)
            sourceURL = url
            Try
                Using file = TagLib.File.Create(url)
                    duration = file.Properties.Duration.TotalSeconds
                End Using
            Catch ex As Exception
                duration = 0
            End Try
        End Sub

        Public ReadOnly Property durationString As String
            Get
                Return TimeString(duration)
            End Get
        End Property

        Friend Shared Function TimeString(ByVal seconds As Double) As String
            Dim whole = CInt(Math.Floor(seconds))
            Return String.Format("{0:00}:{1:00}", whole \ 60, whole Mod 60)
        End Function
    End Class

    Public Class WMPSettings
        Public Property volume As Integer = 50
        Public Property mute As Boolean
    End Class

    ''' <summary>
    ''' The transport: play, pause, stop, scan forward and the position, which runs with the clock
    ''' (five times as fast while scanning) and ends the track in the stopped state at its duration.
    ''' </summary>
    Public Class WMPControls
        Private ReadOnly clock As New Diagnostics.Stopwatch
        Private startPosition As Double
        Private rate As Double
        Private state As WMPPlayState = WMPPlayState.wmppsUndefined
        Friend media As WMPMedia

        Private Function Position() As Double
            Return startPosition + clock.Elapsed.TotalSeconds * rate
        End Function

        Public ReadOnly Property playState As WMPPlayState
            Get
                If (state = WMPPlayState.wmppsPlaying Or state = WMPPlayState.wmppsScanForward) AndAlso media IsNot Nothing _
                    AndAlso Position() >= media.duration Then
                    ' The stub goes straight to stopped at the duration and raises no
                    ' PlayStateChange event. The real control reports wmppsMediaEnded on the way
                    ' and raises PlayStateChange at each change.
                    [stop]()
                End If
                Return state
            End Get
        End Property

        Public Property currentPosition As Double
            Get
                If playState = WMPPlayState.wmppsStopped Or media Is Nothing Then Return 0
                Return Position()
            End Get
            Set(ByVal value As Double)
                startPosition = value
                clock.Reset()
                If rate > 0 Then clock.Start()
            End Set
        End Property

        Public ReadOnly Property currentPositionString As String
            Get
                Return WMPMedia.TimeString(currentPosition)
            End Get
        End Property

        Private Sub Run(ByVal newState As WMPPlayState, ByVal newRate As Double)
            If media Is Nothing Then Return
            Dim position = currentPosition
            state = newState
            rate = newRate
            currentPosition = position
        End Sub

        Public Sub play()
            Run(WMPPlayState.wmppsPlaying, 1)
        End Sub

        Public Sub pause()
            Run(WMPPlayState.wmppsPaused, 0)
        End Sub

        Public Sub fastForward()
            Run(WMPPlayState.wmppsScanForward, 5)
        End Sub

        Public Sub [stop]()
            state = WMPPlayState.wmppsStopped
            rate = 0
            currentPosition = 0
        End Sub
    End Class
End Namespace

Namespace AxWMPLib

    Public Class _WMPOCXEvents_MediaChangeEvent
        Public item As Object

        Public Sub New(ByVal item As Object)
            Me.item = item
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_MediaChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_MediaChangeEvent)

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Public Event MediaChange As _WMPOCXEvents_MediaChangeEventHandler

        ''' <summary>
        ''' In this stub OcxState is a plain property that is kept but never applied. AxHost
        ''' restores the control's saved settings from it.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public ReadOnly Property Ctlcontrols As New WMPLib.WMPControls
        Public ReadOnly Property settings As New WMPLib.WMPSettings

        Public Function newMedia(ByVal url As String) As WMPLib.WMPMedia
            Return New WMPLib.WMPMedia(url)
        End Function

        ''' <summary>Setting a media starts it at once, as the player's autoStart does.</summary>
        Public Property currentMedia As WMPLib.WMPMedia
            Get
                Return Ctlcontrols.media
            End Get
            Set(ByVal value As WMPLib.WMPMedia)
                Ctlcontrols.stop()
                Ctlcontrols.media = value
                RaiseEvent MediaChange(Me, New _WMPOCXEvents_MediaChangeEvent(value))
                Ctlcontrols.play()
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return Ctlcontrols.playState
            End Get
        End Property

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub. On the real AxHost-based control, EndInit
        ''' is where the hosted ActiveX control is set up.
        ''' </summary>
        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
