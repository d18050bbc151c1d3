''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves framePlate and its controls into
''' its own method frame, and clsfrmPolyLotFromPlate writes the point's relation into them by control name.
''' </summary>
Public Class frmPolyLotFromPlate
End Class
