' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' Watches the clipboard: while monitoring, a timer runs the check it was given whenever the
    ''' clipboard's content changed, and raises ClipboardChanged whenever the check's answer
    ''' differs from the last one (the first answer is always raised).
    ''' </summary>
    Public Class ClipboardMonitor
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' How often the clipboard is checked, in milliseconds.
        ''' </summary>
        Private Const POLLINTERVAL As Integer = 500

        Public Event ClipboardChanged(ByVal sender As Object, ByVal e As ClipboardChangedEventArgs)

        Private WithEvents mTimer As New Timer()
        Private mpCheckData As Func(Of Boolean)
        Private mbLastDataOk As Boolean?
        Private msLastContent As String

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
            Me.mTimer.Interval = POLLINTERVAL
        End Sub

        ''' <summary>
        ''' True between StartMonitoring and StopMonitoring.
        ''' </summary>
        Public ReadOnly Property IsMonitoring As Boolean
            Get
                Return Me.mTimer.Enabled
            End Get
        End Property

        ''' <summary>
        ''' Starts checking the clipboard with checkData, which tells whether its content is usable.
        ''' </summary>
        Public Sub StartMonitoring(ByVal checkData As Func(Of Boolean))
            Me.mpCheckData = checkData
            Me.mbLastDataOk = Nothing
            Me.mTimer.Start()
        End Sub

        Public Sub StopMonitoring()
            Me.mTimer.Stop()
            Me.mpCheckData = Nothing
        End Sub

        Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
            ' As a clipboard viewer is told of changes only, the check runs when the content changed.
            Dim pData As IDataObject = Clipboard.GetDataObject()
            Dim sContent As String = If(pData Is Nothing, "", String.Join("|", pData.GetFormats()) & "|" & CStr(pData.GetData(DataFormats.Text)))
            If Me.mbLastDataOk.HasValue AndAlso sContent = Me.msLastContent Then Return
            Me.msLastContent = sContent
            Dim bDataOk As Boolean = Me.mpCheckData()
            If Me.mbLastDataOk.HasValue AndAlso Me.mbLastDataOk.Value = bDataOk Then Return
            Me.mbLastDataOk = bDataOk
            RaiseEvent ClipboardChanged(Me, New ClipboardChangedEventArgs(bDataOk))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                Me.mTimer.Stop()
                Me.mTimer.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
