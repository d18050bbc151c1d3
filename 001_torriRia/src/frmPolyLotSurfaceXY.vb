''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameSurfaceXY and its controls into
''' its own method frame, and clsfrmpolylotSurfacexy writes the point's relation into them by control name.
''' </summary>
Public Class frmPolyLotSurfaceXY
End Class
