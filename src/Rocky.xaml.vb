' Animates a head that wobbles more the higher its damage. Each Wobble call advances a stored
' phase by the elapsed time, then sets the RotateHead angle and the MoveHead vertical offset from
' it. Any exception is passed to HandleError, which only turns it into text.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation

Partial Public Class Rocky

    Dim sngWobblePhase As Single = 0
    Dim sngWobbleAngle As Single = 0
    Dim sngBobAmount As Single = 0
    ''' <summary>
    ''' Damage scales both amplitudes, so zero damage keeps the head still.
    ''' </summary>
    Dim sngDamage As Single = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Damage As Single
        Get
            Return sngDamage
        End Get
        Set(value As Single)
            sngDamage = value
        End Set
    End Property

    Public Sub Wobble(elapsed As TimeSpan)

        Try
            ' The phase is in radians: it advances 5 for each elapsed second and wraps at a full
            ' turn, 2 pi.
            sngWobblePhase += 5.0 * elapsed.TotalSeconds
            If sngWobblePhase > 2 * Math.PI Then
                sngWobblePhase -= 2 * Math.PI
            End If

            ' For example, damage 10 swings the angle between -3 and 3, while the bob moves
            ' between -1 and 1 at three times the rate.
            sngWobbleAngle = (0.3 * sngDamage) * Math.Sin(sngWobblePhase)
            sngBobAmount = (0.1 * sngDamage) * Math.Sin(sngWobblePhase * 3)

            RotateHead.Angle = sngWobbleAngle
            MoveHead.Y = sngBobAmount

        Catch ex As Exception
            HandleError(ex)
        End Try

    End Sub

    Private Sub HandleError(ex As Exception)

        Dim strError As String = ""
        strError = ex.ToString

    End Sub

End Class
