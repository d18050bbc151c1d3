''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameFrontBack and its controls into
''' its own method frame, and clsfrmPolyLotFrontAndBack writes the point's relation into them by control name.
''' </summary>
Public Class frmPolyLotFrontBack
End Class
