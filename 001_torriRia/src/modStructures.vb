''' <summary>
''' Structures shared by the alignment, profile and table routines. Like modStructFromRoads, the
''' module is imported by the namespace, so the structures can be named with or without
''' "modStructures.".
''' </summary>
Public Module modStructures

    ''' <summary>
    ''' One table row: text(0) is the row tag (H1, H2 ... or a data row), the rest the cells.
    ''' </summary>
    Public Structure stringHolder
        Dim text() As String
    End Structure

    ''' <summary>
    ''' A profile point: chainage and level, with its offset and plan position on the alignment.
    ''' </summary>
    Public Structure profileType
        Dim chainage As Double
        Dim level As Double
        Dim offset As Double
        Dim x As Double
        Dim y As Double
    End Structure

    ''' <summary>
    ''' One element of an alignment: curveType is "T" (straight), "C" (arc) or "S" (spiral).
    ''' Bearings are in radians; a straight has radius 0 and IP 0,0.
    ''' </summary>
    Public Structure myAlignmentSegmentTYPE
        Dim curveType As String
        Dim startx As Double
        Dim startY As Double
        Dim endX As Double
        Dim endY As Double
        Dim IPx As Double
        Dim IPy As Double
        Dim radius As Double
        Dim ccwFlag As Boolean
        Dim bearingIn As Double
        Dim bearingOut As Double
        Dim startChain As Double
        Dim endChain As Double
        Dim spiralLength As Double
        Dim spiralDirection As String
        ''' <summary>The alignment's IP counter for the element (clsMyAlignment.returnSegment).</summary>
        Dim ipNumber As Integer
    End Structure

    ''' <summary>
    ''' One station of a chainage list: its name (the groups it comes from), the section type and
    ''' whether it is a vertical or horizontal geometry point.
    ''' </summary>
    Public Structure makeChainageListTYPE
        Dim chainage As Double
        Dim ptName As String
        Dim sectionTYPE As CrossSectionTypeEnum
        Dim vcOrHorizontal As Integer
    End Structure

    ''' <summary>
    ''' The data of one alignment element as the alignment reader hands it out (curveEntity,
    ''' spiralEntity, tangentEntity).
    ''' </summary>
    Public Structure curveType
        Dim radius As Double
        Dim ccwFlag As Boolean
        Dim CenterEasting As Double
        Dim CenterNorthing As Double
        Dim startEasting As Double
        Dim endEasting As Double
        Dim startNorthing As Double
        Dim endNorthing As Double
        Dim length As Double
        Dim startIngStation As Double
        Dim endingStation As Double
        Dim direction As Double
        Dim delta As Double
        Dim PiEasting As Double
        Dim PiNorthing As Double
        Dim startCOn As Double
        Dim endCon As Double
        Dim radialDistance As Double
        Dim startDirection As Double
        Dim spiralDirection As String
    End Structure

    ''' <summary>
    ''' Which parts of a section are plotted. Only declared so far; nothing reads a field of it.
    ''' </summary>
    Public Class PlotSelTYPE
    End Class

    ''' <summary>
    ''' One horizontal geometry element for plotting: AlType "T", "C" or "S"; hand is the turn
    ''' (positive to the right); spiralDirection "I" in or "O" out.
    ''' </summary>
    Public Structure GeometryTYPE
        Dim AlType As String
        Dim startCh As Double
        Dim endCh As Double
        Dim bearing As Double
        Dim radius As Double
        Dim hand As Double
        Dim spiralDirection As String
    End Structure

End Module
