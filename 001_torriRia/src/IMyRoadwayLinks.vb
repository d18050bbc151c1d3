''' <summary>
''' The links of a roadway section handed to a side-slope routine. The routines only pass it on;
''' no member of it is called.
''' </summary>
Public Interface IMyRoadwayLinks
End Interface
