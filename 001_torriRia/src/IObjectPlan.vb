''' <summary>
''' A plan object list (points, offsets, slopes, pipes ...) read, written, redrawn and edited item
''' by item.
''' </summary>
Public Interface IObjectPlan
    Property itemIDIOBJ As Integer
    Sub addCopyToDescriptionIOBJ()
    Sub breakstringIOBJ(data As String)
    Sub deleteitemIOBJ(itemnum As Integer)
    Function fidIOBJ() As Integer
    Function isdeletedIOBJ() As Boolean
    Function makeformstringIOBJ() As String
    Function makestringIOBJ() As String
    Sub readIOBJ(specifiedfile As String)
    Sub readIOBJ(data() As String)
    Sub redrawIOBJ(vp As List(Of clsARDViewport), scaleOUT As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singleDraw As Boolean)
    Sub redrawOneIOBJ(itemnum As Integer)
    Sub writeIOBJ(specifiedfile As String)
End Interface
