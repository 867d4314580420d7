' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Imports Microsoft.Win32

Namespace Esri.Apf.Windows
    ''' <summary>
    ''' The recently used files, shown as the submenu of a menu item, newest first, and kept in
    ''' the registry under HKEY_CURRENT_USER\Software\&lt;application name&gt;\MRU between runs.
    ''' </summary>
    Public Class MRUMenuItem

        ''' <summary>
        ''' The most entries the list keeps; older ones drop off.
        ''' </summary>
        Private Const MAXITEMS As Integer = 9

        ''' <summary>
        ''' Raised when the user chooses an entry of the submenu.
        ''' </summary>
        Public Event MRUMenuItemClicked(ByVal sender As Object, ByVal e As MRUMenuItemEvent)

        Private ReadOnly mpParentMenu As MenuItem
        Private ReadOnly msRegistryKey As String
        Private ReadOnly mpItems As New List(Of String)

        ''' <summary>
        ''' Reads the list that WriteToRegisry saved for sApplicationName and fills the submenu of
        ''' parentMenu with it.
        ''' </summary>
        Public Sub New(ByVal parentMenu As MenuItem, ByVal sApplicationName As String)
            Me.mpParentMenu = parentMenu
            Me.msRegistryKey = "Software\" & sApplicationName & "\MRU"
            Using pKey As RegistryKey = Registry.CurrentUser.OpenSubKey(Me.msRegistryKey)
                If pKey IsNot Nothing Then
                    For i As Integer = 1 To MAXITEMS
                        Dim sItem As String = CStr(pKey.GetValue("File" & i, ""))
                        If sItem.Length > 0 Then Me.mpItems.Add(sItem)
                    Next
                End If
            End Using
            Me.BuildMenu()
        End Sub

        ''' <summary>
        ''' Puts sItem first; an entry already in the list (in any case) is moved rather than repeated.
        ''' </summary>
        Public Sub AddMenuItem(ByVal sItem As String)
            Me.RemoveFromList(sItem)
            Me.mpItems.Insert(0, sItem)
            If Me.mpItems.Count > MAXITEMS Then Me.mpItems.RemoveRange(MAXITEMS, Me.mpItems.Count - MAXITEMS)
            Me.BuildMenu()
        End Sub

        ''' <summary>
        ''' Takes sItem out of the list, if it is there.
        ''' </summary>
        Public Sub RemoveMenuItem(ByVal sItem As String)
            Me.RemoveFromList(sItem)
            Me.BuildMenu()
        End Sub

        ''' <summary>
        ''' Saves the list to the registry, for the next MRUMenuItem with this application name.
        ''' </summary>
        Public Sub WriteToRegisry()
            Using pKey As RegistryKey = Registry.CurrentUser.CreateSubKey(Me.msRegistryKey)
                For i As Integer = 1 To MAXITEMS
                    If i <= Me.mpItems.Count Then
                        pKey.SetValue("File" & i, Me.mpItems(i - 1))
                    Else
                        pKey.DeleteValue("File" & i, False)
                    End If
                Next
            End Using
        End Sub

        Private Sub RemoveFromList(ByVal sItem As String)
            Me.mpItems.RemoveAll(Function(s) String.Compare(s, sItem, True) = 0)
        End Sub

        ''' <summary>
        ''' One submenu item per entry, numbered as its keyboard access key.
        ''' </summary>
        Private Sub BuildMenu()
            Me.mpParentMenu.MenuItems.Clear()
            For i As Integer = 0 To Me.mpItems.Count - 1
                Me.mpParentMenu.MenuItems.Add(New MenuItem("&" & (i + 1) & " " & Me.mpItems(i).Replace("&", "&&"), AddressOf Me.MenuItem_Click))
            Next
        End Sub

        Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim pItem As MenuItem = CType(sender, MenuItem)
            RaiseEvent MRUMenuItemClicked(Me, New MRUMenuItemEvent(Me.mpItems(pItem.Index)))
        End Sub

    End Class
End Namespace
