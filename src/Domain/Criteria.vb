Namespace Cylaza.Mediware.CAS.Domain

    ' Search criteria of a Retrieve; the hospital screen filters on nothing.
    Public Class Criteria
    End Class

End Namespace
