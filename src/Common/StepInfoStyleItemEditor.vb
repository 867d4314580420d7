Namespace Common
    Public Class StepInfoStyleItemEditor
        Inherits System.Drawing.Design.UITypeEditor

    End Class
End Namespace
