''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameElevation and its controls into
''' its own method frame, and clsfrmpolylotSpecLevel writes the point's relation into them by control name.
''' </summary>
Public Class fmrPolyLotByElevation
End Class
