' Stand-in for the licence web service proxy finWebService (a web reference of LanleTor).
' It stands for a licence server, which can't be had here: it always refuses and never gives a key.
Namespace FinmergeWebServices
    Public Class finWebService
        Public Property Url As String

        Public Function gf_OnlineLicense(ByVal appCode As String, ByVal key As String, ByVal uniqueKey As String, ByVal users As Integer) As String
            Return "INVALID: no licence server answers at " & Url & ", the product cannot be activated online."
        End Function
    End Class
End Namespace
