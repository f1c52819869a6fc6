' Stand-in for the licence validator COwnerRegistration, which can't be had here. It always
' refuses: no key is valid, so the program stays in its evaluation.
Public Class COwnerRegistration
    Public Function IsKeyOK(ByVal key As String, ByVal owner As String, ByVal product As String) As Boolean
        Return False
    End Function
End Class
