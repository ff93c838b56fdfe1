Namespace Cylaza.Mediware.CAS.Domain

    Public Class PatientFileBLL

        'The FTP path assigned to the patient; no rows when none is.
        Public Function GetScannedFilePath(ByVal sPtNo As String) As DataTable
            Return New ClassDbFunctions().GetDataTable("SELECT s.sfn_pathid AS ""SFN_PATHID"", s.sfc_ftppath AS ""SFC_FTPPATH"", s.sfc_ftppathusname AS ""SFC_FTPPATHUSNAME"", s.sfc_ftppathpwd AS ""SFC_FTPPATHPWD"" FROM scanned_file_path s JOIN patient_file_path p ON p.sfn_pathid = s.sfn_pathid WHERE p.pt_no = @p0", sPtNo)
        End Function

    End Class

End Namespace
