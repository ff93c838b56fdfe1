Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Reads the one set of FTP settings used for patient documents.
    ''' </summary>
    Public Class SettingsBLL

        'The hospital's FTP server for patient documents, from its settings row.
        Public Function GetHospitalSettings() As Core.HospitalSettingsDto
            ' The empty-string defaults remain when hospital_settings has no row, so callers still
            ' get an object back.
            Dim settings As New Core.HospitalSettingsDto()
            Dim dt As DataTable = New ClassDbFunctions().GetDataTable("SELECT hs_ftpimagepath, hs_ftpusername, hs_ftppassword FROM hospital_settings LIMIT 1")
            ' Any single row is taken because of LIMIT 1. The three values are copied from that
            ' row.
            If dt.Rows.Count > 0 Then
                settings.FtpImagePath = dt.Rows(0)("hs_ftpimagepath")
                settings.FtpUserName = dt.Rows(0)("hs_ftpusername")
                settings.FtpPassword = dt.Rows(0)("hs_ftppassword")
            End If
            Return settings
        End Function

    End Class

End Namespace
