Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Hands back the licence the program holds when it closes (and on the StrRelease command).
        ''' No licence is ever held here: the licensing library that would grant and release it is
        ''' not to be had, and CheckLicStatus always refuses. So there is nothing to release.
        ''' </summary>
        Friend Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
        End Sub

    End Class

End Namespace
