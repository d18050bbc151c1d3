Imports TD.AutoCADConstants
Imports BrUtils.BrUtilsSelectionSet
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports ardAssemblyOne
Public Class clsXYDistOffset
    Implements IComparable
    Public x As Double
    Public y As Double
    Public distAlong As Double
    Public offset As Double
    Public flagNumber As Integer  ' 10000 offset not matched  - 10001 - offset matched

    ''' <summary>
    ''' Sorts by distAlong ascending. Equal distances return 0.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim other As clsXYDistOffset
        other = obj
        If Me.distAlong < other.distAlong Then
            Return -1
        End If
        If Me.distAlong = other.distAlong Then Return 0
        Return 1

    End Function
End Class

Public Class crossSectionType
    'this class stores a cross section computed from the section boundaries
    ' and is used during the joining of surfaces
    ' it can be used when the surfaces do not start and end at a nice place
    Public xsect(0) As sectionTYPEQZ
    Public chainage As Double
    Public bearing As Double

    Public cosBearing As Double
    Public sinBearing As Double
    Public counter As Integer
    Public x, y As Double
    Public vcLevel As Double

    ''' <summary>
    ''' Holds cut and fill properties.
    ''' </summary>
    ''' <remarks></remarks>
    Public leftPoint As Integer
    Public rightPoint As Integer
    Public LeftProperty As Double
    Public RightProperty As Double
End Class
