Imports torriRia

Public Class Lists

    ''' <summary>
    ''' Adds the name of every surface the design library holds to list; excludec3d leaves out
    ''' surfaces that come from the host's own terrain models.
    ''' </summary>
    Public Shared Sub returnSurfaceList(list As List(Of String), excludec3d As Boolean)
        zdat.mysurface.returnSurfaceList(list, excludec3d)
    End Sub

End Class
