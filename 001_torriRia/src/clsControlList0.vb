''' <summary>
''' Controls grouped under one outlining image and map.
''' </summary>
Public Class clsControlList0
    'list of controls 
    Public controlNameForImage As String
    Public imageName As String 'name of outlining image
    Public mapName As String ' name of map
    Public isTabPage As Boolean
    Public grabLocX As Integer 'relative position of image from cursor
    Public grabLocY As Integer 'relative posn of image
    ''' <summary>
    ''' Created empty, so callers can add at once.
    ''' </summary>
    Public controls As List(Of clsControl) = New List(Of clsControl)
End Class
