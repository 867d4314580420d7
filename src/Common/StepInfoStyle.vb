Namespace Common
    ''' <summary>
    ''' A step style: a name, an image for each state a step can show (normal, open, selected,
    ''' executed and invalid, each plain, open and selected), and a font colour and style. The
    ''' image indices point into StyleManager.ImageList; -1 means the state has no image of its own.
    ''' </summary>
    Public Class StepInfoStyle

        ''' <summary>
        ''' The states that a style can hold an image for.
        ''' </summary>
        Public Enum enumStyleImage
            DefaultImage = 0
            OpenImage
            SelectedImage
            ExecutedImage
            ExecutedOpenImage
            ExecutedSelectedImage
            InvalidEvaluatedImage
            InvalidEvaluatedOpenImage
            InvalidEvaluatedSelectedImage
        End Enum

        Private msName As String
        Private mbIsDefault As Boolean
        Private mpImages(8) As Image
        Private miImageIndeces() As Integer = {-1, -1, -1, -1, -1, -1, -1, -1, -1}
        Private mFontColor As Color = Color.Empty
        Private mFontStyle As FontStyle = FontStyle.Regular

        ''' <summary>
        ''' A style with no images, the tree's font colour and a regular font.
        ''' </summary>
        Public Sub New(ByVal sName As String, ByVal bIsDefault As Boolean)
            Me.msName = sName
            Me.mbIsDefault = bIsDefault
        End Sub

        ''' <summary>
        ''' The style's name, as steps refer to it.
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                Return Me.msName
            End Get
        End Property

        ''' <summary>
        ''' True for the styles the control builds itself (Root, Parent, Task...).
        ''' </summary>
        Public ReadOnly Property IsDefault As Boolean
            Get
                Return Me.mbIsDefault
            End Get
        End Property

        ''' <summary>
        ''' The style's image for a state; Nothing when the state has none.
        ''' </summary>
        Public Property StateImage(ByVal eState As enumStyleImage) As Image
            Get
                Return Me.mpImages(eState)
            End Get
            Set(ByVal value As Image)
                Me.mpImages(eState) = value
            End Set
        End Property

        ''' <summary>
        ''' The image of a step in its normal state.
        ''' </summary>
        Public ReadOnly Property DefaultImage As Image
            Get
                Return Me.mpImages(enumStyleImage.DefaultImage)
            End Get
        End Property

        ''' <summary>
        ''' Sets where a state's image sits in StyleManager.ImageList (-1: not there).
        ''' </summary>
        Friend Sub SetImageIndex(ByVal eState As enumStyleImage, ByVal iIndex As Integer)
            Me.miImageIndeces(eState) = iIndex
        End Sub

        ''' <summary>
        ''' Index of the normal image in StyleManager.ImageList, -1 if none.
        ''' </summary>
        Public ReadOnly Property ImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.DefaultImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the selected image in StyleManager.ImageList, -1 if none.
        ''' </summary>
        Public ReadOnly Property SelectedImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.SelectedImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the open (expanded) image in StyleManager.ImageList, -1 if none.
        ''' </summary>
        Public ReadOnly Property OpenImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.OpenImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the executed image in StyleManager.ImageList, -1 if none.
        ''' </summary>
        Public ReadOnly Property ExecutedImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.ExecutedImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the executed open image in StyleManager.ImageList, -1 if none.
        ''' </summary>
        Public ReadOnly Property ExecutedOpenImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.ExecutedOpenImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the executed selected image in StyleManager.ImageList, -1 if none.
        ''' </summary>
        Public ReadOnly Property ExecutedSelectedImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.ExecutedSelectedImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the image of a step that failed evaluation, -1 if none.
        ''' </summary>
        Public ReadOnly Property InvalidEvaluatedImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.InvalidEvaluatedImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the open image of a step that failed evaluation, -1 if none.
        ''' </summary>
        Public ReadOnly Property InvalidEvaluatedOpenImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.InvalidEvaluatedOpenImage)
            End Get
        End Property

        ''' <summary>
        ''' Index of the selected image of a step that failed evaluation, -1 if none.
        ''' </summary>
        Public ReadOnly Property InvalidEvaluatedSelectedImageIndex As Integer
            Get
                Return Me.miImageIndeces(enumStyleImage.InvalidEvaluatedSelectedImage)
            End Get
        End Property

        ''' <summary>
        ''' The colour of the step's text; Color.Empty keeps the tree's colour.
        ''' </summary>
        Public Property FontColor As Color
            Get
                Return Me.mFontColor
            End Get
            Set(ByVal value As Color)
                Me.mFontColor = value
            End Set
        End Property

        ''' <summary>
        ''' The style (bold, italic...) of the step's text.
        ''' </summary>
        Public Property FontStyle As FontStyle
            Get
                Return Me.mFontStyle
            End Get
            Set(ByVal value As FontStyle)
                Me.mFontStyle = value
            End Set
        End Property

        ''' <summary>
        ''' True when the other style has the same name, font colour, font style and, state by
        ''' state, the same images pixel for pixel.
        ''' </summary>
        Public Function IsIdentical(ByVal other As StepInfoStyle) As Boolean
            If other Is Nothing Then Return False
            If Me.msName <> other.Name Then Return False
            If Me.mFontColor.ToArgb() <> other.FontColor.ToArgb() Or Me.mFontColor.IsEmpty <> other.FontColor.IsEmpty Then Return False
            If Me.mFontStyle <> other.FontStyle Then Return False
            For Each eState As enumStyleImage In [Enum].GetValues(GetType(enumStyleImage))
                If Not SameImage(Me.mpImages(eState), other.StateImage(eState)) Then Return False
            Next
            Return True
        End Function

        Private Shared Function SameImage(ByVal img1 As Image, ByVal img2 As Image) As Boolean
            If img1 Is Nothing Or img2 Is Nothing Then Return img1 Is img2
            If img1.Size <> img2.Size Then Return False
            Using bmp1 As New Bitmap(img1), bmp2 As New Bitmap(img2)
                For x As Integer = 0 To bmp1.Width - 1
                    For y As Integer = 0 To bmp1.Height - 1
                        If bmp1.GetPixel(x, y).ToArgb() <> bmp2.GetPixel(x, y).ToArgb() Then Return False
                    Next
                Next
            End Using
            Return True
        End Function

    End Class
End Namespace
