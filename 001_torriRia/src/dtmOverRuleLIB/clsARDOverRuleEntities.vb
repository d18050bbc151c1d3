' Pairs a drawing entity's ObjectId with the override xdata object recorded for it.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Namespace dtmOverRuleLIB
Public Class clsARDOverRuleEntities
  Public myObjId As ObjectId
  Public xData As ORIOverRuleXData
End Class
End Namespace
