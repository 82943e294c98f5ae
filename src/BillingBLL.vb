Namespace Cylaza.Sysatro.CAS.Domain

    ' The page creates it and calls none of its members.
    Public Class BillingBLL
    End Class

End Namespace
