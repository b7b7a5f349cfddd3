' Stand-in for the maker's user-management console (BQUserManagment100.frmUserManagment): the
' settings the program passes are kept; the form says user management is not available here.
Namespace BQUserManagment100
    Public Class frmUserManagment
        Inherits Form

        Public connectionString As String = ""
        Public gs_prodVersion As String = ""
        Public gs_ProdCode As String = ""
        Public gs_GroupHelpMapID As Integer
        Public gsHelpFilePath As String = ""
        Public gsDwData As Integer

        Public Sub New()
            BQInstrument100.NotAvailable.Build(Me, "User Management", "User management and licensing are not available here.")
        End Sub
    End Class
End Namespace
