''' <summary>
''' The security menu's password screen: the same check as frmPassword.
''' </summary>
Public Class frmPasswordSecurity
    Inherits frmPassword
End Class
