Namespace Cylaza.Mediware.CAS.Core

    'A file attached to a patient.
    Public Class PatientFileDto
        ''' <summary>
        ''' ftpFilePathID and physlno are Integers and default to 0. The other properties, left
        ''' unset, stay Nothing.
        ''' </summary>
        Public Property ftpFilePathID As Integer
        Public Property IpNo As String
        Public Property DocCode As String
        Public Property DocumentDate As DateTime
        Public Property PtNo As String
        Public Property PatientFileName As String
        Public Property PatientFileType As String
        ''' <summary>
        ''' The size is held as text, not as a number.
        ''' </summary>
        Public Property PatientFileSize As String
        Public Property UserCode As String
        Public Property VisitSlno As String
        Public Property physlno As Integer
        Public Property ftpFileName As String
    End Class

End Namespace
