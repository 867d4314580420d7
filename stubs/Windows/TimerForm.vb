' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' A status popup that hides itself a few seconds after it is shown.
    ''' </summary>
    Public Class TimerForm
        Inherits InfoForm

        ''' <summary>How long the popup stays visible, in milliseconds.</summary>
        Private Const VISIBLE_TIME As Integer = 5000
        ''' <summary>The widest the popup grows when it is sized to its text.</summary>
        Private Const MAX_TEXT_WIDTH As Integer = 360

        Private WithEvents mTimer As New Timer()
        Private mbSizeToText As Boolean

        Public Sub New()
            MyBase.New()
            Me.mTimer.Interval = VISIBLE_TIME
        End Sub

        ''' <summary>
        ''' When True, the width and the height follow the message (no wider than 360 pixels)
        ''' each time it changes.
        ''' </summary>
        Public Property SizeToText As Boolean
            Get
                Return Me.mbSizeToText
            End Get
            Set(ByVal value As Boolean)
                Me.mbSizeToText = value
                Me.OnMessageChanged()
            End Set
        End Property

        Protected Overrides Sub OnMessageChanged()
            If Me.mbSizeToText Then
                Me.SizeToMessage(Me.MessageWidth(MAX_TEXT_WIDTH))
            Else
                MyBase.OnMessageChanged()
            End If
            ' A new message is shown for the full time again.
            If Me.Visible Then Me.RestartTimer()
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            If Me.Visible Then
                Me.RestartTimer()
            Else
                Me.mTimer.Stop()
            End If
            MyBase.OnVisibleChanged(e)
        End Sub

        Private Sub RestartTimer()
            Me.mTimer.Stop()
            Me.mTimer.Start()
        End Sub

        Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
            Me.mTimer.Stop()
            Me.Hide()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Me.mTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
