Module PrevInstance
    ''' <summary>
    ''' Brings the running copy's window with this title to the front and ends this copy.
    ''' </summary>
    Public Sub ActivatePrevInstance(ByVal title As String)
        Try
            AppActivate(title)
        Catch ex As Exception
        End Try
        End
    End Sub
End Module
