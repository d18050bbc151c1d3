Public Class myRoadWayState
  Public station As Double
  Public elevation As Double
  Public currentStation As Double
  Public currentOffset As Double
  Public currentAlignment As String
  Public defaultLevel As Double
  Public inputParameters As String
  Public logicalParameters As String

  Public Function IsAboveSurface(ByRef dtm As IMySurface, _
  ByRef alignment As myAlignment, _
  ByRef testPoint As MyRoadwayPoint) As Boolean

    ' below function simply returns a boolean true is the point is above the current surface
    ' insofar as no surface is specified for cross-slopes then if the point be greater than 
    ' the default level then it must automatically be above the surface
    Dim y As Double
    Dim X As Double
    Dim z As Double
    ' With no surface, or with alignment number 0, the default level stands in for the surface
    ' height. Or evaluates both sides, so alignment must not be Nothing.
    If (dtm Is Nothing) Or (alignment.alignmentNumber = 0) Then
      If testPoint.elevation > Me.defaultLevel Then
        Return True
      Else
        Return False
      End If
    Else
      ' Errors are trapped from here to the end of the function. A failed location lookup is then
      ' caught by the check below instead of raising.
      On Error Resume Next
      myalign.pointLocation(alignment.alignmentNumber, _
                            testPoint.station, _
                            testPoint.offset, X, y, z)
      If Err.Number <> 0 Then Return False

      Dim currentSurfaceElevation As Double = _
         zdat.mysurface.getHeight(dtm.surfaceNumber, X, y)
      If Err.Number <> 0 Then Return False
      If testPoint.elevation > currentSurfaceElevation Then
        Return True
      Else
        Return False
      End If
    End If
  End Function
  Public Function SampleSection(ByRef dtm As IMySurface, _
  ByRef alignment As myAlignment, _
  ByRef startPt As Object, _
  ByRef endPt As Object) As Object
    Dim returnList As Object

    Return returnList
  End Function
  Public g_sSide As Object


  Private Sub Class_Initialize_Renamed()
    g_sSide = 1
  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
End Class
