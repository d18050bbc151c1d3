' Pairs a layout's name, ObjectId and handle with a viewport's ObjectId and handle.
Option Strict Off
Option Explicit On
Imports Teigha.DatabaseServices

Public Class clsVportObjID
    Public layoutName As String
    Public layoutObjID As ObjectId
    Public layoutHandle As Long
    Public vpObjID As ObjectId
    Public vpHandle As Long

End Class
