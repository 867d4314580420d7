''' <summary>
''' Empty class with no members; nothing uses it here.
''' </summary>
Public Class NamespaceDoc

End Class
