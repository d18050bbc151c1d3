''' <summary>
''' Holds the data last plotted or shown for one profile: superelevation, vertical curves,
''' horizontal geometry, viewports and sections.
''' </summary>
Public Class clsfrmProfilePlotDataHolder
    Public superEntryNumber As New List(Of Integer)
    Public superElevation As New List(Of clsSuperEntry0)
    Public maxsuper As Double    'maximum superelevation in this SSD superelevation list
    Public superPerSheet As New List(Of clsSuperEntry1)           'super array for each sheet
    Public vcPlot As clsVCCopy         'vertical curve array as currentl plotted/shown
    Public theGeom As New List(Of GeometryTYPE)      'horizontal geometry as currently plotted/shown
    Public hGeomEntryNumber As Integer = -1

    Public viewportEntryNumber As Integer = -1
    Public viewportList As New List(Of clsARDViewport)

    Public sectionListUS As clsProfSections42 = Nothing
    ''' <summary>
    ''' Clears only the position entries, the viewport list and the sections; superElevation,
    ''' superPerSheet, theGeom, vcPlot and maxsuper keep their values.
    ''' </summary>
    Public Sub resetPositionEntries()
        superEntryNumber = New List(Of Integer)
        hGeomEntryNumber = -1
        viewportEntryNumber = -1
        viewportList = New List(Of clsARDViewport)
        sectionListUS = Nothing
    End Sub

End Class
