' Keeps one alignment's data: a dictionary of chainage entries and two growing registries of
' clsUniversalDataSection1 entries, one of surface names and one of cross-section collectors keyed
' by their GUID text. The add functions return an existing entry's index or append a new entry
' with status 0, and the find functions only look up, giving -1 when nothing matches. Keys are
' trimmed and uppercased, and Option Compare Text also makes each = comparison case-insensitive.
Option Compare Text

Imports ardAssemblyOne.IXsectionService

Public Class clsUniversalDataChainage0
    Public chainageData As Dictionary(Of String, clsUniversalDataSection0)  'This dictionary contains the chainage data from the output data roadline widths, batter pds etc
    Public alignmentName As String
    Public surfacelist As List(Of clsUniversalDataSection1)  'this contiens a list of the surfaces specified for the data. subsurface (1), road sfc (2), sg (3), subgrade (4), embankment (5), unspecified (-1). Status -2 = cannot find class etc
    Public guidList As List(Of clsUniversalDataSection1)  'Contains a list of Xsectdata guids which tell me the surface name etc are stored

    ''' <summary>
    ''' All collections start empty, so the add and find functions can be called straight after
    ''' construction.
    ''' </summary>
    Public Sub New(alName As String)
        alignmentName = alName
        chainageData = New Dictionary(Of String, clsUniversalDataSection0)
        surfacelist = New List(Of clsUniversalDataSection1)
        guidList = New List(Of clsUniversalDataSection1)
    End Sub
    ''' <summary>
    ''' Returns the index of the matching surface, for example " road " after "ROAD" gives 0, or
    ''' appends it and returns the new last index.
    ''' </summary>
    Public Function addsurface(ByVal surfaceName As String) As Integer
        surfaceName = Trim(UCase(surfaceName))
        If surfacelist.Count = 0 Then
            Dim theObj = New clsUniversalDataSection1
            theObj.surfaceName = surfaceName
            theObj.status = 0
            surfacelist.Add(theObj)
            Return 0
        Else
            ' Linear scan where the first match wins; entries are never removed here, so returned
            ' indices stay valid.
            For N = 0 To surfacelist.Count - 1
                If surfaceName = surfacelist(N).surfaceName Then
                    Return N
                End If
            Next

            Dim theObj = New clsUniversalDataSection1
            theObj.surfaceName = surfaceName
            theObj.status = 0
            surfacelist.Add(theObj)
            Return (surfacelist.Count - 1)
        End If
    End Function

    ''' <summary>
    ''' Lookup only: never adds, and returns -1 for an empty list or an unknown name.
    ''' </summary>
    Public Function findSurface(ByVal surfaceName As String) As Integer
        surfaceName = Trim(UCase(surfaceName))
        For N = 0 To surfacelist.Count - 1
            If surfacelist(N).surfaceName = surfaceName Then
                Return N
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The collector object is stored only when its GUID is new; a later call with the same GUID
    ''' returns the existing index and keeps the first object.
    ''' </summary>
    Public Function addGUID(ByVal theclass As IXsectCollect) As Integer
        Dim guidName As String = theclass.GUID()
        guidName = Trim(UCase(guidName))
        If guidList.Count = 0 Then
            Dim theObj = New clsUniversalDataSection1
            theObj.surfaceName = guidName
            theObj.surfaceClass = theclass
            theObj.status = 0
            guidList.Add(theObj)
            Return 0
        Else
            For N = 0 To guidList.Count - 1
                If guidName = guidList(N).surfaceName Then
                    Return N
                End If
            Next

            Dim theObj = New clsUniversalDataSection1
            theObj.surfaceName = guidName
            theObj.surfaceClass = theclass
            theObj.status = 0
            guidList.Add(theObj)
            Return (guidList.Count - 1)
        End If
    End Function

    ''' <summary>
    ''' Compares against surfaceName, which in guidList holds the GUID text saved by addGUID.
    ''' </summary>
    Public Function findGUID(ByVal GUID As String) As Integer
        GUID = Trim(UCase(GUID))
        For N = 0 To guidList.Count - 1
            If guidList(N).surfaceName = GUID Then
                Return N
            End If
        Next
        Return -1
    End Function
End Class
