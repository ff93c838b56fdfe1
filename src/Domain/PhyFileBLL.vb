Namespace Cylaza.Mediware.CAS.Domain

    Public Class PhyFileBLL

        'The file categories of a status: those of every patient and the patient's own, under nParentSlNo
        '(or at every level), report or document ones, all of them or the one of sFolderName.
        Public Function GetPhyFileCategory(ByVal sStatus As String, ByVal sPtNo As String, ByVal nParentSlNo As Integer, ByVal bAllLevels As Boolean, ByVal bReport As Boolean, ByVal sFolderName As String) As DataTable
            Return New ClassDbFunctions().GetDataTable("SELECT slno AS ""SlNo"", category_name AS ""CategoryName"", folder_name AS ""FolderName"" FROM phy_file_category " &
                "WHERE status = @p0 AND (pt_no IS NULL OR pt_no = @p1) AND (@p3 OR parent_slno = @p2) AND is_report = @p4 AND (@p5 = '' OR folder_name = @p5) ORDER BY slno",
                sStatus, sPtNo, nParentSlNo, bAllLevels, bReport, sFolderName)
        End Function

        'Records an insurance claim form attached to the patient.
        Public Sub SaveInsDocDetl(ByVal sPtNo As String, ByVal sOpIp As String, ByVal sFileName As String, ByVal sDoCode As String, ByVal sVisitNo As String, ByVal sIpNo As String)
            Call New ClassDbFunctions().GetDataTable("INSERT INTO ins_doc_detl (pt_no, op_ip, file_name, do_code, visit_no, ip_no) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                sPtNo, sOpIp, sFileName, sDoCode, sVisitNo, sIpNo)
        End Sub

    End Class

End Namespace
