' Adds one public text box to the form; WithEvents lets other code bind its events with Handles
' clauses.
Partial Class SocSciBotMain
    Inherits System.Windows.Forms.Form

    Public WithEvents txtSiteIdentifierString As System.Windows.Forms.TextBox
End Class
