' Stores an object name, an include-internals flag and an ignore flag, and round-trips them
' through a pipe-delimited string that starts with fID. makeFormString builds the display line. It
' resolves a GUID to a name and appends a marker for each flag that is set to "1".
Option Compare Text
Public Class clsSpotHeights04
    Implements IDataStore

    Public objectName As String
    Public chkIncludeInternals As String
    Public ignore As String
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' The field order here fixes the indexes that breakString reads: 1 for the name, 2 for the
        ' internals flag and 3 for ignore.
        Return fID + "|" + objectName + "|" + chkIncludeInternals + "|" + ignore
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim arr() As String = Split(data, "|")
        ' A truncated string such as "GradeBLOBJECT|X" sets objectName and leaves both flags at
        ' their previous values.
        On Error Resume Next
        objectName = arr(1)
        chkIncludeInternals = arr(2)
        ignore = arr(3)
    End Sub

    Public Sub adjustChainages(oldAlign As clsMyAlignment, newAlign As clsMyAlignment, reversing As Boolean) Implements IDataStore.adjustChainages

    End Sub

    Public Function alignmentInUse(alignmentName As String) As Boolean Implements IDataStore.alignmentInUse

    End Function

    Public Function chainagesInRange(startCh As Double, endCh As Double) As Boolean Implements IDataStore.chainagesInRange

    End Function

    Public Property editIDNumber As Integer Implements IDataStore.editIDNumber
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public ReadOnly Property endChainage As Double Implements IDataStore.endChainage
        Get

        End Get
    End Property

    Public ReadOnly Property fID As String Implements IDataStore.fID
        Get
            ' makeARDString writes this first, and breakString skips it.
            Return "GradeBLOBJECT"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim ans As String = "Object  "
        ' isGUID decides whether the name is a key to look up through roadBridge or display text
        ' to use as it stands.
        If isGUID(objectName) Then
            ans += roadBridge.nameForGradingGUID(objectName)
        Else
            ans += objectName
        End If
        ' Both markers can appear, and the internals marker always comes before IGNORE.
        If chkIncludeInternals = "1" Then
            ans = ans + "  Includes Internal Strings"
        End If
        If ignore = "1" Then
            ans = ans + "  IGNORE"
        End If
        Return ans
    End Function

    Public Sub readFromForm(form As Form) Implements IDataStore.readFromForm

    End Sub

    Public Sub showRangeInDrawing() Implements IDataStore.showRangeInDrawing

    End Sub

    Public ReadOnly Property startChainage As Double Implements IDataStore.startChainage
        Get

        End Get
    End Property

    Public Function surfaceNameInUse(surfaceName As String) As Boolean Implements IDataStore.surfaceNameInUse

    End Function

    Public Sub writeToForm(form As Form, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writeToForm

    End Sub

    Public Sub writePanel(aPanel As IEditor2, ByRef changeStartCh As Double, ByRef changeEndCh As Double) Implements IDataStore.writePanel

    End Sub

    Public Sub readFromPanel(aPanel As IEditor2) Implements IDataStore.readFromPanel

    End Sub

    Public Function make3dString() As List(Of String) Implements IDataStore.make3dString

    End Function

    Public Function alignmentsUsed() As List(Of String) Implements IDataStore.alignmentsUsed

    End Function

    Public Function roadsUsed() As List(Of String) Implements IDataStore.roadsUsed

    End Function

    Public Function surfacesUsed() As List(Of String) Implements IDataStore.surfacesUsed

    End Function
End Class
