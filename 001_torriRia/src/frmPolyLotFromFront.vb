''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameFront and its controls into
''' its own method frame, and clsfrmpolylotFromFront writes the point's relation into them by control name.
''' </summary>
Public Class frmPolyLotFromFront
End Class
