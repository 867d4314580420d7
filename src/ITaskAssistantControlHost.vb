Public Interface ITaskAssistantControlHost
    Function UsingEditTemplates() As Boolean
    Function UsingClassicSnapping() As Boolean
End Interface
