' Holds one edit to an alignment annotation at a given chainage, and turns it into and back from a
' pipe-delimited text line. key builds the lookup string that the collection uses, and deepClone
' copies every field onto another instance.
Option Compare Text
Public Class clsALignmentAnnotationEdit
    Public alignmentID As Integer
    Public chainage As Double
    Public delx As Double
    Public dely As Double
    Public newAngle As Double
    Public leaderOn As Integer = 1
    Public dragged As Integer = 0
    Public Function key() As String
        ' Chainage is rounded to four decimals in the key, so alignment 3 at chainage 12.34567
        ' gives "3-12.3457"; two edits that round to the same value share one key.
        Return alignmentID.ToString + "-" + Format(chainage, "#######0.0000")
    End Function
    Public Function makeString() As String
        Dim line As String
        line = "alignEdit|" + alignmentID.ToString + "|" + chainage.ToString(System.Globalization.CultureInfo.InvariantCulture) + "|" + _
            delx.ToString(System.Globalization.CultureInfo.InvariantCulture) + "|" + dely.ToString(System.Globalization.CultureInfo.InvariantCulture) + "|" + _
            newAngle.ToString(System.Globalization.CultureInfo.InvariantCulture) + "|" + leaderOn.ToString + "|" + _
            dragged.ToString
        Return line
    End Function
    Public Sub breakString(data As String)
        Dim adata() As String = Split(data, "|")
        ' Parts start at index 1 because index 0 holds the alignEdit tag. If the line is short, On
        ' Error Resume Next skips the failing reads, so the remaining fields keep their current
        ' values.
        On Error Resume Next
        alignmentID = Val(adata(1))
        chainage = Val(adata(2))
        delx = Val(adata(3))
        dely = Val(adata(4))
        newAngle = Val(adata(5))
        leaderOn = Val(adata(6))
        dragged = Val(adata(7))
    End Sub
    Public Sub deepClone(newCls As clsALignmentAnnotationEdit)
        With newCls
            .alignmentID = alignmentID
            .chainage = chainage
            .delx = delx
            .dely = dely
            .newAngle = newAngle
            .leaderOn = leaderOn
            .dragged = dragged
        End With
    End Sub
End Class
