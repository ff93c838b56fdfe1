Namespace Cylaza.Mediware.CAS.Domain

    Public Class DischargeDiagnosisBLL
    End Class

End Namespace
