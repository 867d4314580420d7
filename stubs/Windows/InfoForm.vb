' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' A borderless popup showing a message, as plain text (Message) or as RTF (RtfMessage), on
    ''' the tooltip colours.
    ''' </summary>
    Public Class InfoForm
        Inherits Form

        ''' <summary>Space between the border and the text.</summary>
        Protected Const TEXT_MARGIN As Integer = 4

        Private ReadOnly mrtbMessage As RichTextBox
        Private mbSizeHeightToText As Boolean
        Private mptInitialLocation As Point

        Public Sub New()
            MyBase.New()
            Me.mrtbMessage = New RichTextBox()
            Me.mrtbMessage.BorderStyle = BorderStyle.None
            Me.mrtbMessage.ReadOnly = True
            Me.mrtbMessage.TabStop = False
            Me.mrtbMessage.ScrollBars = RichTextBoxScrollBars.None
            Me.mrtbMessage.BackColor = SystemColors.Info
            Me.mrtbMessage.ForeColor = SystemColors.InfoText
            Me.mrtbMessage.Dock = DockStyle.Fill

            Me.SuspendLayout()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.StartPosition = FormStartPosition.Manual
            Me.ShowInTaskbar = False
            Me.ControlBox = False
            Me.BackColor = SystemColors.Info
            Me.Padding = New Padding(TEXT_MARGIN)
            Me.Size = New Size(250, 60)
            Me.Controls.Add(Me.mrtbMessage)
            Me.ResumeLayout(False)
        End Sub

#Region "Properties"
        ''' <summary>
        ''' When True, the height follows the message at the current width each time the message
        ''' changes.
        ''' </summary>
        Public Property SizeHeightToText As Boolean
            Get
                Return Me.mbSizeHeightToText
            End Get
            Set(ByVal value As Boolean)
                Me.mbSizeHeightToText = value
                Me.OnMessageChanged()
            End Set
        End Property

        ''' <summary>
        ''' The message as RTF. Text that is not RTF is shown as it is; "" clears the message.
        ''' </summary>
        Public Property RtfMessage As String
            Get
                Return Me.mrtbMessage.Rtf
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing AndAlso value.StartsWith("{\rtf") Then
                    Me.mrtbMessage.Rtf = value
                Else
                    Me.mrtbMessage.Text = value
                End If
                Me.OnMessageChanged()
            End Set
        End Property

        ''' <summary>
        ''' The message as plain text ("" when there is none). Setting it replaces any RTF.
        ''' </summary>
        Public Property Message As String
            Get
                Return Me.mrtbMessage.Text
            End Get
            Set(ByVal value As String)
                Me.mrtbMessage.Text = value
                Me.OnMessageChanged()
            End Set
        End Property

        ''' <summary>
        ''' The screen point where the popup's top left corner is put when it is first shown.
        ''' </summary>
        Public Property InitialLocation As Point
            Get
                Return Me.mptInitialLocation
            End Get
            Set(ByVal value As Point)
                Me.mptInitialLocation = value
            End Set
        End Property

        ''' <summary>
        ''' Tooltip popups don't take the focus when shown; callers focus them when they want to.
        ''' </summary>
        Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
            Get
                Return True
            End Get
        End Property
#End Region

#Region "Sizing"
        ''' <summary>
        ''' Called after the message or the sizing flag changes: fits the height to the text when
        ''' SizeHeightToText is set.
        ''' </summary>
        Protected Overridable Sub OnMessageChanged()
            If Me.mbSizeHeightToText Then Me.SizeToMessage(Me.ClientSize.Width - 2 * TEXT_MARGIN)
        End Sub

        ''' <summary>
        ''' The width the message takes when its lines are wrapped at iMaxWidth pixels.
        ''' </summary>
        Protected Function MessageWidth(ByVal iMaxWidth As Integer) As Integer
            Return Me.MeasureMessage(iMaxWidth).Width
        End Function

        ''' <summary>
        ''' Gives the text area the width iTextWidth and the height of the message wrapped at
        ''' that width, and keeps the popup on the screen it is on.
        ''' </summary>
        Protected Sub SizeToMessage(ByVal iTextWidth As Integer)
            Me.ClientSize = New Size(iTextWidth + 2 * TEXT_MARGIN, Me.ClientSize.Height)
            Dim iHeight As Integer = Me.MeasureMessage(iTextWidth).Height
            ' RTF can use larger fonts than the box's own font: take the box's own layout when it is taller.
            If Me.mrtbMessage.TextLength > 0 AndAlso Me.mrtbMessage.IsHandleCreated Then
                Dim ptLast As Point = Me.mrtbMessage.GetPositionFromCharIndex(Me.mrtbMessage.TextLength - 1)
                iHeight = Math.Max(iHeight, ptLast.Y + Me.mrtbMessage.Font.Height + 2)
            End If
            Me.ClientSize = New Size(iTextWidth + 2 * TEXT_MARGIN, iHeight + 2 * TEXT_MARGIN)
            Me.KeepOnScreen()
        End Sub

        Private Function MeasureMessage(ByVal iMaxWidth As Integer) As Size
            Dim sText As String = Me.mrtbMessage.Text
            If sText.Length = 0 Then sText = " "
            Dim tSize As Size = TextRenderer.MeasureText(sText, Me.mrtbMessage.Font, New Size(Math.Max(iMaxWidth, 1), Integer.MaxValue), _
                                                         TextFormatFlags.WordBreak Or TextFormatFlags.TextBoxControl Or TextFormatFlags.NoPrefix)
            Return New Size(tSize.Width + 2, tSize.Height + 2)
        End Function

        Private Sub KeepOnScreen()
            Dim tArea As Rectangle = Screen.FromPoint(Me.Location).WorkingArea
            Dim ptNew As Point = Me.Location
            If ptNew.X + Me.Width > tArea.Right Then ptNew.X = Math.Max(tArea.Left, tArea.Right - Me.Width)
            If ptNew.Y + Me.Height > tArea.Bottom Then ptNew.Y = Math.Max(tArea.Top, tArea.Bottom - Me.Height)
            If ptNew <> Me.Location Then Me.Location = ptNew
        End Sub
#End Region

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Me.Location = Me.mptInitialLocation
            Me.KeepOnScreen()
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' The popup's Region is its bounds: the control repaints the area the popup covered from
        ''' its Region, and Mono's Invalidate takes no Nothing for it.
        ''' </summary>
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            Me.Region = New Region(New Rectangle(Point.Empty, Me.Size))
        End Sub

    End Class
End Namespace
