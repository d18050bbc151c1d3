''' <summary>
''' Groups one section's geometry, section object, creation time and datum flag with two lists of
''' section widths, which the constructor creates with capacity 20. clsUniversalDataSection1 names a
''' surface with its status, collector and a type that defaults to section.
''' </summary>
Public Class clsUniversalDataSection0
    Public coords As clssection2Geom
    Public surfaceData As List(Of clsSectionWidth)
    Public guidData As List(Of clsSectionWidth)
    Public section As clsSection2
    Public creationTime As String
    Public isDatum As Boolean

    Public Sub New()


        surfaceData = New List(Of clsSectionWidth)
        surfaceData.Capacity = 20
        guidData = New List(Of clsSectionWidth)
        guidData.Capacity = 20

    End Sub


End Class
Public Class clsUniversalDataSection1
    Public surfaceName As String
    Public status As Integer
    Public surfaceType As surfaceDataType = surfaceDataType.section
    Public surfaceClass As IXsectCollect
End Class
