''' <summary>
''' What the control asks of the program that hosts it: the host's editing environment, which
''' decides the map properties a step may hold.
''' </summary>
Public Interface ITaskAssistantControlHost
    ''' <summary>
    ''' True when the host edits with feature templates (a step then holds a template, not a target layer).
    ''' </summary>
    Function UsingEditTemplates() As Boolean
    ''' <summary>
    ''' True when the host uses classic snapping (a step then holds its layers' snapping flags).
    ''' </summary>
    Function UsingClassicSnapping() As Boolean
End Interface
