''' <summary>
''' Plain fields for a plot item's drawing ID, heading blocks and layer, spacing, fixed option and
''' leader flag.
''' </summary>
Public Class clsfrmxsectplottopband31Data

    Public txtIDrawingID As Integer
    Public cboHeadingBlockFirst As String
    Public cboHeadingBlockRest As String
    Public cboHeadingLayer As String
    Public txtdSpacing As Double
    Public optFixed As Integer
    Public chkDrawDownLeaders As String

End Class
