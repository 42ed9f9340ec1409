' Stand-in for the maker's AxisRot_UserMath.dll, written from its callers (the real DLL is not available).
Namespace AxisRot_UserMath

    ' Licence check stand-in: it never grants anything.
    Public Class RightUser

        Public Function Ask(q As String) As String
            Return ""
        End Function

        Public Function PrName(q As String) As String
            Return ""
        End Function

        Public Function CustomerName() As String
            Return "(no licence)"
        End Function

        Public Function MachineName() As String
            Return "(no licence)"
        End Function

        Public Sub User(q As String, ByRef c1 As String, ByRef c2 As String)
            c1 = ""
            c2 = ""
        End Sub

    End Class

End Namespace
