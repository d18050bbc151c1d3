''' <summary>
''' A rule that gives a lot point its level.
''' </summary>
Public Interface IPolyLotRelate
    Sub breakString(data As String)
    Function fid() As String
    Function formString() As String
    Sub makestring(output As List(Of String))
    Function returnFormControls() As System.Collections.Generic.List(Of clsDataStorage)
    Function zval(x As Double, y As Double, ByRef zv As Double, parent As clsPolylineLotsPoint0) As Boolean
End Interface
