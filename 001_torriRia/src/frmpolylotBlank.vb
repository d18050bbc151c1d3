''' <summary>
''' A method panel of the lot side editor. clsfrmPolyLineLotSide moves frameBlank and its controls into
''' its own method frame, and clsfrmpolylotBlank writes the point's relation into them by control name.
''' </summary>
Public Class frmpolylotBlank
End Class
