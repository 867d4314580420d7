' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows.Controls), which can't be had here.
Namespace Esri.Apf.Windows.Controls
    ''' <summary>
    ''' A user control that writes to the default log and shows a text in a popup beside a point
    ''' of the control.
    ''' </summary>
    Public Class BaseControl
        Inherits UserControl
        Implements IMessageFilter

        ''' <summary>Width of the popup; its height follows the text.</summary>
        Private Const POPUP_WIDTH As Integer = 320

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_NCLBUTTONDOWN As Integer = &HA1
        Private Const WM_LBUTTONDOWN As Integer = &H201
        Private Const WM_RBUTTONDOWN As Integer = &H204
        Private Const WM_MBUTTONDOWN As Integer = &H207

        Private mfrmPopup As InfoForm
        Private msPopupTitle As String = ""

#Region "Popup"
        ''' <summary>
        ''' Shows the text of objToShow in a popup whose top left corner is at ptLocation (in this
        ''' control's coordinates). The popup closes on a key or a mouse button pressed outside it,
        ''' when it loses the focus, or when another popup opens. A caption given to the
        ''' 3-argument overload is its first line.
        ''' </summary>
        Protected Overridable Sub ShowPopup(ByVal objToShow As Object, ByVal ptLocation As Point)
            Dim sText As String = ""
            If objToShow IsNot Nothing Then sText = objToShow.ToString()
            If Me.msPopupTitle.Length > 0 Then sText = Me.msPopupTitle & vbCrLf & vbCrLf & sText

            Me.ClosePopup()
            Me.mfrmPopup = New InfoForm()
            Me.mfrmPopup.Width = POPUP_WIDTH
            Me.mfrmPopup.SizeHeightToText = True
            Me.mfrmPopup.Message = sText
            Me.mfrmPopup.InitialLocation = Me.PointToScreen(ptLocation)
            AddHandler Me.mfrmPopup.Deactivate, AddressOf Me.Popup_Deactivate
            Application.AddMessageFilter(Me)
            Me.mfrmPopup.Show(Me)
            Me.mfrmPopup.Activate()
        End Sub

        ''' <summary>
        ''' Shows the text with a caption above it. The location goes through the 2-argument
        ''' overload, so a derived class that overrides it still places the popup.
        ''' </summary>
        Protected Overridable Sub ShowPopup(ByVal objToShow As Object, ByVal ptLocation As Point, ByVal sTitle As String)
            If sTitle Is Nothing Then sTitle = ""
            Me.msPopupTitle = sTitle
            Try
                Me.ShowPopup(objToShow, ptLocation)
            Finally
                Me.msPopupTitle = ""
            End Try
        End Sub

        Private Sub Popup_Deactivate(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is Me.mfrmPopup Then Me.ClosePopup()
        End Sub

        Private Sub ClosePopup()
            If Me.mfrmPopup IsNot Nothing Then
                Application.RemoveMessageFilter(Me)
                RemoveHandler Me.mfrmPopup.Deactivate, AddressOf Me.Popup_Deactivate
                Me.mfrmPopup.Close()
                Me.mfrmPopup.Dispose()
                Me.mfrmPopup = Nothing
            End If
        End Sub

        ''' <summary>
        ''' While a popup is open: a key or a mouse button pressed in any window but the popup
        ''' closes it. The message itself goes on as usual.
        ''' </summary>
        Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Select Case m.Msg
                Case WM_KEYDOWN, WM_NCLBUTTONDOWN, WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN
                    Dim pTarget As Control = Control.FromHandle(m.HWnd)
                    If Me.mfrmPopup IsNot Nothing AndAlso (pTarget Is Nothing OrElse pTarget.TopLevelControl IsNot Me.mfrmPopup) Then
                        Me.ClosePopup()
                    End If
            End Select
            Return False
        End Function

        Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
            Me.ClosePopup()
            MyBase.OnHandleDestroyed(e)
        End Sub
#End Region

#Region "Logging"
        ''' <summary>
        ''' Writes the message, after the control's type name, to the default log.
        ''' </summary>
        Protected Sub Log(ByVal sMsg As String)
            Esri.Apf.Common.Logging.NewLogger.DefaultLogger.Log(Me.GetType().Name & ": " & sMsg)
        End Sub

        ''' <summary>
        ''' Writes the message and the exception, after the control's type name, to the default log.
        ''' </summary>
        Protected Sub LogException(ByVal sMsg As String, ByVal ex As Exception)
            Esri.Apf.Common.Logging.NewLogger.DefaultLogger.LogException(Me.GetType().Name & ": " & sMsg, ex)
        End Sub
#End Region

    End Class
End Namespace
