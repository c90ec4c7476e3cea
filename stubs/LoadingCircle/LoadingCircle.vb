' Stand-in for the third-party LoadingCircle control (not served by any registry here): a busy
' indicator that draws its spokes round the centre and turns them on a timer while Active.
Imports System.Drawing.Drawing2D

Public Class LoadingCircle
    Inherits Control

    Public Enum StylePresets
        MacOSX
    End Enum

    Private WithEvents turn As New Timer
    Private lead As Integer
    Private spokes As Integer = 12
    Private preset As StylePresets

    Public Property Color As Color = Color.DarkGray
    Public Property InnerCircleRadius As Integer = 5
    Public Property OuterCircleRadius As Integer = 11
    Public Property SpokeThickness As Integer = 2

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        BackColor = Color.Transparent
        turn.Interval = 100
    End Sub

    ''' <summary>While True the spokes turn; False stops them where they are.</summary>
    Public Property Active() As Boolean
        Get
            Return turn.Enabled
        End Get
        Set(ByVal value As Boolean)
            turn.Enabled = value
            Invalidate()
        End Set
    End Property

    Public Property NumberSpoke() As Integer
        Get
            Return spokes
        End Get
        Set(ByVal value As Integer)
            spokes = Math.Max(1, value)
            lead = 0
            Invalidate()
        End Set
    End Property

    ''' <summary>Milliseconds between two steps of the turn.</summary>
    Public Property RotationSpeed() As Integer
        Get
            Return turn.Interval
        End Get
        Set(ByVal value As Integer)
            turn.Interval = Math.Max(1, value)
        End Set
    End Property

    ''' <summary>MacOSX: twelve thin spokes on a small ring.</summary>
    Public Property StylePreset() As StylePresets
        Get
            Return preset
        End Get
        Set(ByVal value As StylePresets)
            preset = value
            InnerCircleRadius = 5
            OuterCircleRadius = 11
            NumberSpoke = 12
            SpokeThickness = 2
            RotationSpeed = 100
        End Set
    End Property

    Private Sub turn_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles turn.Tick
        lead = (lead + 1) Mod spokes
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim cx As Single = Width / 2.0F, cy As Single = Height / 2.0F
        For i As Integer = 0 To spokes - 1
            ' The lead spoke is drawn full colour; those behind it fade out.
            Dim age As Integer = (lead - i + spokes) Mod spokes
            Dim alpha As Integer = If(Active, 255 - age * 200 \ spokes, 90)
            Dim a As Double = 2 * Math.PI * i / spokes
            Using p As New Pen(Color.FromArgb(alpha, Me.Color), SpokeThickness)
                p.StartCap = LineCap.Round
                p.EndCap = LineCap.Round
                e.Graphics.DrawLine(p, cx + CSng(InnerCircleRadius * Math.Cos(a)), cy + CSng(InnerCircleRadius * Math.Sin(a)),
                                    cx + CSng(OuterCircleRadius * Math.Cos(a)), cy + CSng(OuterCircleRadius * Math.Sin(a)))
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then turn.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
