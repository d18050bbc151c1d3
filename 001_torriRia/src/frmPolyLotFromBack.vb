''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameBack and its controls into
''' its own method frame, and clsfrmpolylotFromBack writes the point's relation into them by control name.
''' </summary>
Public Class frmPolyLotFromBack
End Class
