' Holds a drive ID and a band ID, written by makeString as "DRV|id|band|" and read back by
' breakString, where Val turns a non-numeric field into 0.
Option Compare Text
Public Class clsDriveXDATA
    Public uniqueDriveID As Integer
    Public IDForBand As Integer

    Function makeString() As String
        Return "DRV|" & uniqueDriveID.ToString & "|" & IDForBand & "|"
    End Function

    Sub breakString(data As String)
        Dim words() As String = Split(data, "|")
        uniqueDriveID = Val(words(1))
        IDForBand = Val(words(2))
    End Sub
    Sub New(id As Integer, bandid As Integer)
        uniqueDriveID = id
        IDForBand = bandid
    End Sub
End Class
