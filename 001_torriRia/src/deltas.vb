''' <summary>
''' Holds P2 minus p1 per axis after COMPUTE, so argument order sets the sign.
''' </summary>
Public Class deltas

    Public delx As Double
    Public dely As Double
    Public delz As Double

    Public Sub COMPUTE(P2 As clsXyzPoint, p1 As clsXyzPoint)

        delx = P2.x - p1.x
        dely = P2.y - p1.y
        delz = P2.z - p1.z

    End Sub


End Class
