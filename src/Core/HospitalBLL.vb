Imports System.Data
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    Public Class HospitalBLL

        ''' <summary>
        ''' One DTO per hospital row, in ho_code order; a null hospital_decimal would make CInt
        ''' throw.
        ''' </summary>
        Public Function Retrieve(criteria As Criteria) As List(Of HospitalDto)
            Return Query("select hospital_decimal from hospital order by ho_code").Rows.Cast(Of DataRow)().
                Select(Function(r) New HospitalDto With {.HospitalDecimal = CInt(r("hospital_decimal"))}).ToList()
        End Function

    End Class

End Namespace
