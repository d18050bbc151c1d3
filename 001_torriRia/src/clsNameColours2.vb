' Keeps a list of named colour groups that is loaded from, and saved to, the text file at
' dataPath. The constructor reads the file and splits it into blocks, each starting at a line that
' begins "<G"; each block goes to a new clsNameColours1 through addGroup. New groups are built
' from a name line followed by the ten standard layer strings that addItems produces. saveData
' rewrites the whole file from every group's addToOutput. returnColourGroup finds a group by name
' regardless of case and keeps the add methods from creating duplicates.
Option Compare Text
Imports System.Windows.Forms

Public Class clsNameColours2

    Public colours As List(Of clsNameColours1) = New List(Of clsNameColours1)
    Private _dataPath As String

    Public Property dataPath As String
        Get
            Return _dataPath
        End Get
        Set(value As String)
            _dataPath = value
        End Set
    End Property

    ''' <summary>
    ''' The leading two-space entry gives a blank first choice, so entry i+1 of the array matches
    ''' colours(i).
    ''' </summary>
    Public Sub fillArray(ByRef data As String())
        Dim dd As List(Of String) = New List(Of String)
        dd.Add("  ")
        For Each colourGroup As clsNameColours1 In colours
            dd.Add(colourGroup.colourGroupName)
        Next
        data = dd.ToArray
    End Sub

    Public Sub fillcombo(cbo As ComboBox)
        cbo.Items.Clear()
        For Each colourGroup As clsNameColours1 In colours
            cbo.Items.Add(colourGroup.colourGroupName)
        Next
    End Sub

    Public Function count() As Integer
        count = colours.Count
    End Function

    ''' <summary>
    ''' Saving straight away rewrites the file with every group in memory, not only the new
    ''' "Default" group.
    ''' </summary>
    Public Sub makedefaultForRoads()
        Dim dd As List(Of String) = New List(Of String)
        dd.Add("Default")
        addItems(dd)
        Dim aaa As clsNameColours1 = New clsNameColours1
        aaa.addGroup(dd)
        colours.Add(aaa)
        saveData()
    End Sub

    ''' <summary>
    ''' A single layer object is reused, changing only namedID, so all ten strings appended here
    ''' share layer "Lines".
    ''' </summary>
    Public Sub addItems(qlist As List(Of String))
        Dim dd As clsAlignmentDraftingLayers0 = New clsAlignmentDraftingLayers0
        dd.layerName = "Lines"
        dd.namedID = "Drawing Tangents"
        qlist.Add(dd.makeString)
        dd.namedID = "Drawing Arcs"
        qlist.Add(dd.makeString)
        dd.namedID = "Drawing Spirals"
        qlist.Add(dd.makeString)
        dd.namedID = "Edit Tangents"
        qlist.Add(dd.makeString)
        dd.namedID = "Edit Arcs"
        qlist.Add(dd.makeString)
        dd.namedID = "Edit Spirals"
        qlist.Add(dd.makeString)
        dd.namedID = "Temporary Tangents"
        qlist.Add(dd.makeString)
        dd.namedID = "Temporary Arcs"
        qlist.Add(dd.makeString)
        dd.namedID = "Temporary Spirals"
        qlist.Add(dd.makeString)
        dd.namedID = "Frame"
        qlist.Add(dd.makeString)
    End Sub

    Public Sub New(filePath As String)
        _dataPath = filePath
        readData()
    End Sub

    ''' <summary>
    ''' If the file cannot be read, the method returns with colours left empty; lines before the
    ''' first "&lt;G" line belong to no block and are ignored.
    ''' </summary>
    Private Sub readData()
        Dim da As String()
        Try
            da = IO.File.ReadAllLines(_dataPath)
        Catch ex As Exception
            ReDim da(0)
            Return
        End Try
        Dim startLine As List(Of Integer) = New List(Of Integer)

        For lp As Integer = 0 To UBound(da)
            ' Option Compare Text makes "<g" match as well.
            If Mid(da(lp), 1, 2) = "<G" Then
                startLine.Add(lp)
            End If
        Next
        startLine.Add(UBound(da) + 1)

        Dim dd As List(Of String)
        For lp As Integer = 0 To startLine.Count - 2
            dd = New List(Of String)
            Dim startL As Integer = startLine(lp)
            Dim endL As Integer = startLine(lp + 1) - 1
            If endL > UBound(da) Then endL = UBound(da)
            For linc As Integer = startL To endL
                dd.Add(da(linc))
            Next
            Dim fish As clsNameColours1 = New clsNameColours1
            fish.addGroup(dd)
            colours.Add(fish)
        Next
    End Sub

    Public Function returnColourGroup(name As String, ByRef colourList As clsNameColours1) As Boolean
        For Each aColour As clsNameColours1 In colours
            If UCase(aColour.colourGroupName) = UCase(name) Then
                colourList = aColour
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub saveData()
        Dim alist As List(Of String) = New List(Of String)
        For Each aColour As clsNameColours1 In colours
            aColour.addToOutput(alist)
        Next
        IO.File.WriteAllLines(_dataPath, alist.ToArray)
    End Sub

    ''' <summary>
    ''' If the name already exists, the method returns without touching colourGroup. Nothing is
    ''' written to disk here, so the caller must call saveData to keep the group.
    ''' </summary>
    Public Sub createAndAddNewColourGroup(ByVal name As String, ByRef colourGroup As clsNameColours1)
        Dim existingGroup As clsNameColours1 = Nothing
        If returnColourGroup(name, existingGroup) Then Return
        colourGroup = New clsNameColours1
        colourGroup.colourGroupName = name
        colours.Add(colourGroup)
        Dim dd As List(Of String) = New List(Of String)
        dd.Add(name)
        addItems(dd)
        colourGroup.addGroup(dd)
    End Sub

    ''' <summary>
    ''' Adds the caller's object as it is, without setting its name or layers and without saving.
    ''' </summary>
    Public Sub AddNewColourGroup(name As String, ByRef colourGroup As clsNameColours1)
        Dim existingGroup As clsNameColours1 = Nothing
        If returnColourGroup(name, existingGroup) Then Return
        colours.Add(colourGroup)
    End Sub

End Class
