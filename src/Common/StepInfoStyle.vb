Namespace Common
    Public Class StepInfoStyle

        Public ReadOnly Property Name As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property DefaultImage As Image
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property ImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property SelectedImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property OpenImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property ExecutedImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property ExecutedOpenImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property ExecutedSelectedImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property InvalidEvaluatedImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property InvalidEvaluatedOpenImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property InvalidEvaluatedSelectedImageIndex As Integer
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property FontColor As Color
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property FontStyle As FontStyle
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public Function IsIdentical(ByVal other As StepInfoStyle) As Boolean
            Throw New NotImplementedException()
        End Function

    End Class
End Namespace
