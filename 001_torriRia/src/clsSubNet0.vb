''' <summary>
''' Holds an offset and level pair; the copy constructor and deepClone copy both values between
''' instances.
''' </summary>
Public Class clsSubNet0
    Public offset As Double
    Public level As Double
    Public Sub New(off As Double, lev As Double)
        offset = off
        level = lev
    End Sub
    Public Sub New()

    End Sub
    Public Sub New(pt As clsSubNet0)
        offset = pt.offset
        level = pt.level
    End Sub
    Public Sub deepClone(newPt As clsSubNet0)
        newPt.level = level
        newPt.offset = offset
    End Sub
End Class
