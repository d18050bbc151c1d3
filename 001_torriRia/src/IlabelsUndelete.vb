''' <summary>
''' Labels that can be hidden, undeleted and redrawn from a grid list.
''' </summary>
Public Interface IlabelsUndelete
    ReadOnly Property labelKey As String
    Property rowColour As System.Drawing.Color
    ReadOnly Property rownum As Integer
    Function getxy(rownum As Integer, ByRef pt As clsXYPoint) As Boolean
    Function hasRow(rownum As Integer) As Boolean
    Sub removefromDeletedList(thecache As clsAutocadEntities, vp As clsARDViewport)
    Sub setvisibility(flag As Boolean)
    Sub tempRedraw(thecache As clsAutocadEntities, vp As clsARDViewport, update As Boolean)
    Function undelete(rownum As Integer) As Boolean
    Sub writetoflex(row As DataGridViewRow)
    Sub zoomto()
End Interface
