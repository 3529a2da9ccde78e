Partial Class admin_useraccountpolicies_checkconflicts
    Inherits System.Web.UI.Page

End Class
