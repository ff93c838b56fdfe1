Namespace Cylaza.Mediware.CAS.Domain

    Public Class PortalUserBLL

        'The file categories that the patient portal shows: those for every portal user and the user's own.
        Public Function GetAttachmentFoders(ByVal sUserCode As String) As DataTable
            Return New ClassDbFunctions().GetDataTable("SELECT phy_slno AS ""PHY_SLNO"" FROM portal_attach_folder WHERE user_code IS NULL OR user_code = @p0", sUserCode)
        End Function

    End Class

End Namespace
