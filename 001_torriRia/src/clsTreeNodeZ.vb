' Holds metadata for each tree node and a registry that indexes those nodes. writeNodeText labels
' a node from its attached object plan first, then from its plotting data, and otherwise from
' nodeText marked "[Not Applied]". clsTreeNodeZ1 keeps nodes by key, hands out increasing counter
' values and finds nodes by search ID.
Option Compare Text

Public Class clsTreeNodeZ
    Public node As TreeNode
    Public CounterKey As String
    Public addList As New List(Of String)
    Public canCopy As Boolean
    Public canEdit As Boolean
    Public canDelete As Boolean
    Public canAdd As Boolean
    Public isDummy As Boolean
    Public rootNodeKey As String
    Public isFixedSetting As Boolean
    Public searchID As String

    Public Sub writeNodeText()

        ' A dummy node always gets the not-applied label, even when a plan or data object is
        ' attached.
        If isDummy = True Then
            node.Text = nodeText & "  [Not Applied]"
            Exit Sub
        End If

        If objClass IsNot Nothing Then
            node.Text = objClass.makeformstringIOBJ
        ElseIf dataClass IsNot Nothing Then
            node.Text = dataClass.makeFormString
        Else
            node.Text = nodeText & "  [Not Applied]"
        End If

    End Sub
    Public dataClass As IMultiPlotting
    Public objClass As IObjectPlan
    Public nodeText As String
    Public isRootNode As Boolean

    Public dataType As Integer
End Class

Public Class clsTreeNodeZ1
    Public nodeDict As New Dictionary(Of String, clsTreeNodeZ)
    Public itemNames As New Dictionary(Of String, List(Of String))
    Public rootNodeHash As New Dictionary(Of String, clsTreeNodeZ)

    Public Sub New()


    End Sub
    ''' <summary>
    ''' Starts at 0, so the first call to nextNodeCounter returns 1, and each later call returns one
    ''' more.
    ''' </summary>
    Private nodeCounter As Integer = 0
    Public Function nextNodeCounter() As Integer
        nodeCounter += 1
        Return nodeCounter
    End Function
    ''' <summary>
    ''' Linear scan that compares trimmed, upper-cased search IDs; returns the first match in
    ''' dictionary order, or Nothing.
    ''' </summary>
    Public Function returnNodeBasic(stringID As String) As clsTreeNodeZ
        For Each kvp As KeyValuePair(Of String, clsTreeNodeZ) In nodeDict
            If Trim(UCase(kvp.Value.searchID)) = Trim(UCase(stringID)) Then
                Return kvp.Value
            End If
        Next
        Return Nothing
    End Function
End Class
