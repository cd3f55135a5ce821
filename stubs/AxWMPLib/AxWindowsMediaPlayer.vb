' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer), which
' needs COM and Windows. It plays nothing: it paints the file it was handed and whether it plays,
' is paused or stopped, and whether full screen was asked for. Only the members the sorter uses.
Public Class AxWindowsMediaPlayer
    Inherits Control
    Implements ISupportInitialize

    Private urlValue As String = ""
    Private fullScreenValue As Boolean
    Private stateText As String = "stopped"

    Public Sub New()
        BackColor = Color.Black
        ForeColor = Color.White
        Ctlcontrols = New PlayerControls(Me)
    End Sub

    Public Property OcxState As AxHost.State

    Public ReadOnly Property Ctlcontrols As PlayerControls

    ''' <summary>
    ''' The file to play. A new file starts playing, as the control's autoStart does.
    ''' </summary>
    Public Property URL As String
        Get
            Return urlValue
        End Get
        Set(value As String)
            urlValue = If(value, "")
            SetState(If(urlValue = "", "stopped", "playing"))
        End Set
    End Property

    Public Property fullScreen As Boolean
        Get
            Return fullScreenValue
        End Get
        Set(value As Boolean)
            fullScreenValue = value
            Invalidate()
        End Set
    End Property

    Private Sub SetState(value As String)
        stateText = value
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim text As String = "Media player stand-in" & vbLf & stateText & ": " & urlValue
        If fullScreenValue Then text &= vbLf & "full screen"
        TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>
    ''' The player's Ctlcontrols: play, pause and stop act on the file in URL.
    ''' </summary>
    Public Class PlayerControls
        Private ReadOnly player As AxWindowsMediaPlayer

        Friend Sub New(owner As AxWindowsMediaPlayer)
            player = owner
        End Sub

        Public Sub play()
            If player.URL <> "" Then player.SetState("playing")
        End Sub

        Public Sub pause()
            If player.stateText = "playing" Then player.SetState("paused")
        End Sub

        Public Sub [stop]()
            player.SetState("stopped")
        End Sub
    End Class
End Class
