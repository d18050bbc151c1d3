''' <summary>
''' A surface as the corridor routines see it: they read only its number, to take heights from
''' zdat.mysurface.
''' </summary>
Public Interface IMySurface
    ReadOnly Property surfaceNumber As Integer
End Interface
