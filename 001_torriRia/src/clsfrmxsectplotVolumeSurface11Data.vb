' Field holder for volume-surface plot settings: paired checkbox flags and chosen names for
' pavement, datum, bulk and stripping, plus a drawing ID.
Imports torriRia.clsObjPlotItems1

Public Class clsfrmxsectplotVolumeSurface11Data

    Public chkPavementDesign As String
    Public cboPavementDesign As String
    Public chkPavementDatum As String
    Public cboPavementdatum As String
    Public chkBulkDesignAndDatum As String
    Public cboBulkDesignDatum As String
    Public chkBulkStripped As String
    Public cboBulkStripping As String
    Public txtIDrawingID As Integer
End Class
