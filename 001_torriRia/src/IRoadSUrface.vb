''' <summary>
''' A road surface made of triangles.
''' </summary>
Public Interface IRoadSUrface
    Sub DummyHolder()
End Interface
