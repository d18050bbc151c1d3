' Stores an object name and an ignore flag, writes them after fID as a three-field pipe-delimited
' string, and reads them back by position. makeFormString turns the name into display text,
' replacing a GUID with the name that roadBridge.nameForGradingGUID returns for it.
Option Compare Text
Public Class clsSpotHeights03
    Implements IDataStore

    Public objectName As String
    Public ignore As String
    Public Function makeARDString() As String Implements IDataStore.makeARDString
        ' If objectName or ignore is Nothing, concatenation treats it as an empty string, so the
        ' string still has three fields.
        Return fID + "|" + objectName + "|" + ignore
    End Function

    Public Sub breakString(data As String) Implements IDataStore.breakString
        Dim arr() As String = Split(data, "|")
        ' Missing fields keep their previous values rather than raising an error.
        On Error Resume Next
        objectName = arr(1)
        ignore = arr(2)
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
            Return "GradeBLVIP"
        End Get
    End Property

    Public Property justAdded As Boolean Implements IDataStore.justAdded
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' The label ends with two spaces so that the name follows after a visible gap.
    ''' </summary>
    Public Function makeFormString() As String Implements IDataStore.makeFormString
        Dim ans As String = "VIP Point on String  "
        ' When isGUID accepts the name, the looked-up name is shown; any other name is shown as it
        ' stands.
        If isGUID(objectName) Then
            ans += roadBridge.nameForGradingGUID(objectName)
        Else
            ans += objectName
        End If
        ' Option Compare Text makes no difference here because "1" has no case; only that exact
        ' text adds the IGNORE marker.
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
