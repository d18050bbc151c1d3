''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameSurface and its controls into
''' its own method frame, and clsfrmpolylotSurface writes the point's relation into them by control name.
''' </summary>
Public Class frmPolyLotFromSurface
End Class
