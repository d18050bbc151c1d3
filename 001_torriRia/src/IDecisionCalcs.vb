''' <summary>
''' One row of a decision table: computes points on a section and saves itself as a string.
''' </summary>
Public Interface IDecisionCalcs
    ReadOnly Property FID As String
    Property itemID As Integer
    Sub breakString(param As String)
    Function calculate(section As clsSection2, iscut As Boolean, side As String, labelsTable As Dictionary(Of String, clsLabelNo), computedpoints As List(Of sectionTYPEQZ), calcs() As sectionTYPEQZ, ByRef leftcounter As Integer, ByRef rightcounter As Integer, surfaceNo As Integer, alignmentNo As Integer, lookup As clsDecTableLookups1) As String
    Function makeFormString(indent As Integer) As String
    Function makeString() As String
End Interface
