Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Namespace dtmOverRuleLIB
Public Class clsAutocadDbPoint
Public x1 As Double
Public y1 As Double
Public pointLayer As String
''' <summary>
''' Its bucketKey picks the marker to reuse, and makeString supplies the stored xdata.
''' </summary>
Public interfaceObject As ORIOverRuleXData
End Class
End Namespace
