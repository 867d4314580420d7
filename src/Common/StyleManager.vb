Imports System.Collections.Specialized
Imports System.IO

Namespace Common
    ''' <summary>
    ''' Holds every step style: the seven default styles the control builds (Root, Parent, Task,
    ''' Help, Mandatory, Warning, Information) and the user's custom styles, kept in the custom
    ''' styles file in StepInfoStyleFolder. ImageList holds the images of all styles, and each
    ''' style keeps its indices into it. SavedStyles and RemovedStyles name the styles saved or
    ''' removed in the current session (the Style Manager dialog, a workflow's style file).
    ''' </summary>
    Public Class StyleManager

        ''' <summary>
        ''' Raised when styles were saved or removed, so the tree redraws its steps.
        ''' </summary>
        Public Event StylesUpdated(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>
        ''' The names of the default styles, which workflows don't carry in their style files.
        ''' </summary>
        Public Shared ReadOnly msDefaultStyles As String() = {"Root", "Parent", "Task", "Help", "Mandatory", "Warning", "Information"}

        Private ReadOnly mpStyles As New ArrayList()
        Private ReadOnly mpImageList As New ImageList()
        ' The images put in mpImageList, in the same order, so a style's image is found again.
        Private ReadOnly mpListedImages As New List(Of Image)
        Private ReadOnly mpSavedStyles As New StringCollection()
        Private ReadOnly mpRemovedStyles As New StringCollection()

        ''' <summary>
        ''' Makes the style manager with the styles of the custom styles file, if there is one.
        ''' </summary>
        Public Sub New()
            Me.mpImageList.ColorDepth = ColorDepth.Depth32Bit
            Me.mpImageList.ImageSize = New Size(16, 16)
            If File.Exists(CustomStylesFile) Then
                For Each pStyle As StepInfoStyle In ReadWriteStepInfoStyle.ReadStylesFromFile(CustomStylesFile)
                    Me.Add(pStyle, True)
                Next
            End If
        End Sub

        ''' <summary>
        ''' The folder of the user's custom styles file, in the user's data folder.
        ''' </summary>
        Public Shared ReadOnly Property StepInfoStyleFolder As String
            Get
                Return Path.Combine(TAMCommon.CurrentUserDataPath, "StepInfoStyles")
            End Get
        End Property

        ''' <summary>
        ''' The user's custom styles file in StepInfoStyleFolder.
        ''' </summary>
        Friend Shared ReadOnly Property CustomStylesFile As String
            Get
                Return Path.Combine(StepInfoStyleFolder, "StepInfoStyles." & TaskManagerStyleExt)
            End Get
        End Property

        ''' <summary>
        ''' The extension (without the dot) of a style file, such as the one written beside each workflow.
        ''' </summary>
        Public Shared ReadOnly Property TaskManagerStyleExt As String
            Get
                Return "style"
            End Get
        End Property

        ''' <summary>
        ''' True for the name of a default style.
        ''' </summary>
        Public Shared Function IsReservedStyleName(ByVal sName As String) As Boolean
            Return Array.IndexOf(msDefaultStyles, sName) >= 0
        End Function

        ''' <summary>
        ''' The images of all styles; the tree shows its steps' images from it.
        ''' </summary>
        Public ReadOnly Property ImageList As ImageList
            Get
                Return Me.mpImageList
            End Get
        End Property

        ''' <summary>
        ''' The default style of a step with no parent.
        ''' </summary>
        Public ReadOnly Property RootStyle As StepInfoStyle
            Get
                Return Me.FindStyle("Root")
            End Get
        End Property

        ''' <summary>
        ''' The default style of a step with children.
        ''' </summary>
        Public ReadOnly Property ParentStyle As StepInfoStyle
            Get
                Return Me.FindStyle("Parent")
            End Get
        End Property

        ''' <summary>
        ''' The default style of a step with no children.
        ''' </summary>
        Public ReadOnly Property TaskStyle As StepInfoStyle
            Get
                Return Me.FindStyle("Task")
            End Get
        End Property

        ''' <summary>
        ''' The style of the read-only root that warns of unsupported workflow elements.
        ''' </summary>
        Public ReadOnly Property WarningStyle As StepInfoStyle
            Get
                Return Me.FindStyle("Warning")
            End Get
        End Property

        ''' <summary>
        ''' The names of the styles removed in this session.
        ''' </summary>
        Public ReadOnly Property RemovedStyles As StringCollection
            Get
                Return Me.mpRemovedStyles
            End Get
        End Property

        ''' <summary>
        ''' The names of the styles saved (added or changed) in this session.
        ''' </summary>
        Public ReadOnly Property SavedStyles As StringCollection
            Get
                Return Me.mpSavedStyles
            End Get
        End Property

        ''' <summary>
        ''' All styles, default and custom (StepInfoStyle items).
        ''' </summary>
        Public ReadOnly Property StepInfoStyles As IList
            Get
                Return Me.mpStyles
            End Get
        End Property

        ''' <summary>
        ''' The style of that name, Nothing if there is none.
        ''' </summary>
        Public Function FindStyle(ByVal sName As String) As StepInfoStyle
            For Each pStyle As StepInfoStyle In Me.mpStyles
                If pStyle.Name = sName Then Return pStyle
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The default style of that name, Nothing if it hasn't been made or the name isn't a
        ''' default style's.
        ''' </summary>
        Public Function DefaultStyle(ByVal sName As String) As StepInfoStyle
            If Not IsReservedStyleName(sName) Then Return Nothing
            Return Me.FindStyle(sName)
        End Function

        ''' <summary>
        ''' Puts the style's images in ImageList (an image already there keeps its place) and sets
        ''' the style's indices to them; a state with no image gets -1.
        ''' </summary>
        Public Sub UpdateStyleImageIndeces(ByVal pStyle As StepInfoStyle)
            For Each eState As StepInfoStyle.enumStyleImage In [Enum].GetValues(GetType(StepInfoStyle.enumStyleImage))
                Dim img As Image = pStyle.StateImage(eState)
                If img Is Nothing Then
                    pStyle.SetImageIndex(eState, -1)
                Else
                    If Not Me.mpListedImages.Contains(img) Then
                        Me.mpImageList.Images.Add(img)
                        Me.mpListedImages.Add(img)
                    End If
                    pStyle.SetImageIndex(eState, Me.mpListedImages.IndexOf(img))
                End If
            Next
        End Sub

        ''' <summary>
        ''' Updates the image indices of every style.
        ''' </summary>
        Public Sub UpdateAllStyleImageIndeces()
            For Each pStyle As StepInfoStyle In Me.mpStyles
                Me.UpdateStyleImageIndeces(pStyle)
            Next
        End Sub

        ''' <summary>
        ''' Adds a style. A style of the same name is replaced in its place when bOverwrite is
        ''' True, and kept otherwise.
        ''' </summary>
        Public Sub Add(ByVal pStyle As StepInfoStyle, ByVal bOverwrite As Boolean)
            Dim pExisting As StepInfoStyle = Me.FindStyle(pStyle.Name)
            If pExisting Is Nothing Then
                Me.mpStyles.Add(pStyle)
            ElseIf bOverwrite Then
                Me.mpStyles(Me.mpStyles.IndexOf(pExisting)) = pStyle
            Else
                Exit Sub
            End If
            Me.UpdateStyleImageIndeces(pStyle)
        End Sub

        ''' <summary>
        ''' Adds the styles of a style file, such as the one beside a workflow. A style whose name
        ''' is already here replaces it only when bOverwrite is True. The styles taken are listed
        ''' in SavedStyles; bNotify raises StylesUpdated afterwards.
        ''' </summary>
        Public Sub ReadStyleFile(ByVal sFile As String, ByVal bOverwrite As Boolean, ByVal bNotify As Boolean)
            For Each pStyle As StepInfoStyle In ReadWriteStepInfoStyle.ReadStylesFromFile(sFile)
                If bOverwrite Or Me.FindStyle(pStyle.Name) Is Nothing Then
                    Me.Add(pStyle, True)
                    If Not Me.mpSavedStyles.Contains(pStyle.Name) Then Me.mpSavedStyles.Add(pStyle.Name)
                End If
            Next
            If bNotify Then RaiseEvent StylesUpdated(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Saves a new or changed style: adds it (replacing the one of the same name), writes
        ''' the custom styles file, lists it in SavedStyles and raises StylesUpdated.
        ''' </summary>
        Friend Sub SaveStyle(ByVal pStyle As StepInfoStyle)
            Me.Add(pStyle, True)
            ReadWriteStepInfoStyle.SaveCustomStylesToFile(Me.mpStyles)
            If Not Me.mpSavedStyles.Contains(pStyle.Name) Then Me.mpSavedStyles.Add(pStyle.Name)
            RaiseEvent StylesUpdated(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Removes a style: writes the custom styles file without it, lists it in RemovedStyles
        ''' and raises StylesUpdated, so its steps take the default style of their place.
        ''' </summary>
        Friend Sub RemoveStyle(ByVal pStyle As StepInfoStyle)
            Me.mpStyles.Remove(pStyle)
            ReadWriteStepInfoStyle.SaveCustomStylesToFile(Me.mpStyles)
            If Not Me.mpRemovedStyles.Contains(pStyle.Name) Then Me.mpRemovedStyles.Add(pStyle.Name)
            RaiseEvent StylesUpdated(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Empties SavedStyles and RemovedStyles.
        ''' </summary>
        Public Sub ResetSessionStyleLists()
            Me.mpSavedStyles.Clear()
            Me.mpRemovedStyles.Clear()
        End Sub

    End Class
End Namespace
