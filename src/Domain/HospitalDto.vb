Namespace Cylaza.Mediware.CAS.Domain

    Public Class HospitalDto
        ' Number of decimal places that the hospital's amounts take.
        Public Property HospitalDecimal As Integer
    End Class

End Namespace
