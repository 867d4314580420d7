' Stand-in for the outside Esri.Apf framework (Esri.Apf.Windows), which can't be had here.
Namespace Esri.Apf.Windows
    ''' <summary>
    ''' The file open and save dialogs. Callers set InitialFolder on an instance and then call the
    ''' Shared OpenFile or SaveFileAs, so the folder is kept in one shared value for all of them.
    ''' </summary>
    Public Class CommonDlgSupport

        ''' <summary>
        ''' Filter for the file dialogs: XML files, then all files.
        ''' </summary>
        Public Const XMLFILEFILTER As String = "XML files (*.xml)|*.xml|All files (*.*)|*.*"

        Private Shared msInitialFolder As String = ""

        ''' <summary>
        ''' The folder the next dialog opens in; shared by all instances.
        ''' </summary>
        Public Property InitialFolder As String
            Get
                Return msInitialFolder
            End Get
            Set(ByVal value As String)
                msInitialFolder = value
            End Set
        End Property

        ''' <summary>
        ''' Asks for an existing file; "" when the user cancels.
        ''' </summary>
        Public Shared Function OpenFile(ByVal owner As IWin32Window, ByVal sTitle As String, ByVal sFilter As String) As String
            Using dlg As New OpenFileDialog()
                dlg.Title = sTitle
                dlg.Filter = sFilter
                dlg.InitialDirectory = msInitialFolder
                dlg.CheckFileExists = True
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return ""
                Return dlg.FileName
            End Using
        End Function

        ''' <summary>
        ''' Asks for the file to save to, confirming before an existing file is replaced; "" when
        ''' the user cancels.
        ''' </summary>
        Public Shared Function SaveFileAs(ByVal owner As IWin32Window, ByVal sTitle As String, ByVal sFilter As String) As String
            Using dlg As New SaveFileDialog()
                dlg.Title = sTitle
                dlg.Filter = sFilter
                dlg.InitialDirectory = msInitialFolder
                dlg.OverwritePrompt = True
                If dlg.ShowDialog(owner) <> DialogResult.OK Then Return ""
                Return dlg.FileName
            End Using
        End Function

    End Class
End Namespace
