''' <summary>
''' Shows a green spinning loading circle in a small form near the bottom-right corner of the
''' primary screen. FormOption either shows the form at 0.8 opacity and brings it to the front, or
''' hides it. Load starts the circle. Losing activation or being disposed stops it, and the timer
''' then closes the form on its next tick.
''' </summary>
Public Class Animated

    Public Enum AnimeForm
        ShowForm
        HideForm
    End Enum

#Region "Set Function For External Operations"
    '---------------------------------------------------
    '-    Create set function for use Outside Class
    '---------------------------------------------------
    Public WriteOnly Property FormOption() As AnimeForm
        Set(ByVal value As AnimeForm)
            If value = AnimeForm.ShowForm Then
                Me.Opacity = 0.8
                Me.Show()
                Me.BringToFront()
            Else
                Me.Hide()
            End If
        End Set
    End Property
#End Region

    Private Sub Animated_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.LoadingCircle1.Active = False
    End Sub

    Private Sub Animated_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.LoadingCircle1.Active = False
    End Sub

    Private Sub Animated_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.DoubleBuffered = True
            Me.AllowTransparency = True

            With Me.LoadingCircle1
                .Color = Color.Green
                .InnerCircleRadius = 9
                .NumberSpoke = 16
                .OuterCircleRadius = 20
                .RotationSpeed = 100
                .SpokeThickness = 2

                .Active = True
            End With
            ' Places the right edge 10 pixels inside the working area and the top 70 pixels above
            ' its bottom. For example, a 1920x1040 area and a form 200 pixels wide give (1710,
            ' 970).
            Me.Location = (New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 10, Screen.PrimaryScreen.WorkingArea.Height - 70))

        Catch ex As Exception
            ' Any failure during setup disposes the form, and the Disposed handler then stops the
            ' circle.
            Me.Dispose()
        End Try

    End Sub

    Private Sub Animated_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub TimerAnimated_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAnimated.Tick
        ' Once Deactivate or Disposed has stopped the circle, the next tick closes the form.
        If LoadingCircle1.Active = False Then
            Me.Close()
        End If
    End Sub

End Class
