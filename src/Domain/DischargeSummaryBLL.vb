Namespace Cylaza.Mediware.CAS.Domain

    Public Class DischargeSummaryBLL
    End Class

End Namespace
