Partial Public Class admin_passwordresetportal_systemsettings_previewscreen
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The page parser fills these from the markup's server controls with matching IDs.
    ''' </summary>
    Protected WithEvents Head1 As HtmlHead
    Protected WithEvents form1 As HtmlForm
End Class
