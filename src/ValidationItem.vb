''' <summary>
''' One finding of StepInfo.Validate: what is wrong with a step (an error) or what a designer
''' should look at (a warning), with the name of the item that is wrong.
''' </summary>
Public Class ValidationItem

    Private mValidationType As enumValidationItemType
    Private msValidationMsg As String
    Private msErrorItem As String

    ''' <summary>
    ''' A finding of the given type, with its message and the name of the item it is about ("" when
    ''' it is about the step itself).
    ''' </summary>
    Public Sub New(ByVal eType As enumValidationItemType, ByVal sMsg As String, ByVal sErrorItem As String)
        Me.mValidationType = eType
        Me.msValidationMsg = sMsg
        Me.msErrorItem = sErrorItem
    End Sub

    ''' <summary>
    ''' True for an error; False for a design warning (BadDesignDescription, BadDesignConfig,
    ''' BadDesignParentConfig).
    ''' </summary>
    Public ReadOnly Property IsError As Boolean
        Get
            Select Case Me.mValidationType
                Case enumValidationItemType.BadDesignDescription, _
                     enumValidationItemType.BadDesignConfig, _
                     enumValidationItemType.BadDesignParentConfig
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The line shown for the finding in the validation list: "Error: " or "Warning: " and the
    ''' message.
    ''' </summary>
    Public ReadOnly Property ToStringInternal As String
        Get
            If Me.IsError Then
                Return String.Format(My.Resources.sValidateErrorItem, Me.msValidationMsg)
            Else
                Return String.Format(My.Resources.sValidateWarningItem, Me.msValidationMsg)
            End If
        End Get
    End Property

    ''' <summary>
    ''' What kind of fault the finding is, which tells the validation list's Fix what to open.
    ''' </summary>
    Public ReadOnly Property ValidationType As enumValidationItemType
        Get
            Return Me.mValidationType
        End Get
    End Property

    ''' <summary>
    ''' The message, as the fix dialogs show it.
    ''' </summary>
    Public ReadOnly Property ValidationMsg As String
        Get
            Return Me.msValidationMsg
        End Get
    End Property

    ''' <summary>
    ''' The name of the item that is wrong, for example the layer that the map lacks.
    ''' </summary>
    Public Function GetErrorItem() As String
        Return Me.msErrorItem
    End Function

End Class
