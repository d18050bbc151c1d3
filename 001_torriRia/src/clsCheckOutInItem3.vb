' Drives one top-level node of a tri-state tree view over the tag groups in nodecollection, which
' must be assigned before any method other than the constructor runs. depth picks the layout. At 0
' the node is a single checkbox for keys(0). At 1 the entries of keys(0) become its children. At 2
' it gets one child per subtext and keys pair, with that group's entries beneath it. addnodes
' builds the nodes and stores each entry's node, so createoutput, createCopyList and turnon, which
' read node.Checked, need addnodes to have run first. StateImageIndex 0, 1 and 2 mark unchecked,
' checked and mixed.
Option Compare Text
Imports System.Windows.Forms
Imports csdControls.My
Imports csdControls.My.Examples
Imports csdControls.My.Examples.UserControls

Public Class clsCheckOutInItem3
    Public topnode As TreeNode
    Public topnodetext As String
    Public subtext As List(Of String)
    Public keys As List(Of String)
    Public depth As Integer
    Public nodecollection As clsCheckOutInItem2
    ''' <summary>
    ''' The top node is added to the tree at once with sometext. keys and subtext keep the caller's
    ''' lists rather than copies.
    ''' </summary>
    Public Sub New(ByVal treeview As csdControls.My.Examples.UserControls.TriStateTreeView,
                   ByVal sometext As String, tsubText As List(Of String),
                   tdepth As Integer, tkeys As List(Of String))
        topnode = treeview.Nodes.Add(sometext)
        topnodetext = sometext
        depth = tdepth
        keys = tkeys
        subtext = tsubText
    End Sub
    ''' <summary>
    ''' Only groups whose tag starts with "&lt;AL-" are searched. The first entry whose name matches
    ''' is checked both in its flag and on its node, and the search then stops.
    ''' </summary>
    Public Sub turnon(name As String)
        For Each dictitem In nodecollection.tagDict
            If Mid(dictitem.Value.tagkey, 1, 4) = "<AL-" Then
                For Each cc0 In dictitem.Value.tagList
                    If Trim(UCase(cc0.name)) = Trim(UCase(name)) Then
                        cc0.chkCheckedFlag = "1"
                        cc0.node.Checked = True
                        Exit Sub
                    End If
                Next


            End If
        Next
    End Sub
    ''' <summary>
    ''' Collects the names of checked items, not full lines. At depth 2 it reads only the one group
    ''' given by key, while createoutput walks every group in keys.
    ''' </summary>
    Public Sub createCopyList(output As List(Of String), key As String)
        Select Case Me.depth
            Case 0
                listlevel1(output)
            Case 1
                listlevel2(output)
            Case 2
                listLevel3(output, key)
        End Select

    End Sub
    Public Sub listlevel1(output As List(Of String))
        Dim cc0 As New clsCheckOutInItem0
        cc0.tag = Me.keys(0)
        cc0.name = topnodetext
        If topnode.Checked = True Then output.Add(cc0.name)
    End Sub
    Public Sub listlevel2(output As List(Of String))
        If nodecollection.tagDict.ContainsKey(keys(0)) = False Then Exit Sub
        Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(keys(0))
        For Each cc0 In cc1.tagList
            If cc0.node.Checked = True Then output.Add(cc0.name)
        Next
    End Sub
    Public Sub listLevel3(output As List(Of String), key As String)
        If nodecollection.tagDict.ContainsKey(key) = False Then Exit Sub
        Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(key)
        processlistCheckedIn(output, cc1)
    End Sub
    ''' <summary>
    ''' Emits a makeString line for each checked item and writes the tree state back into
    ''' chkCheckedFlag. Unchecked entries get "0" and are left out of the output.
    ''' </summary>
    Public Sub createoutput(output As List(Of String))
        Select Case Me.depth
            Case 0
                outlevel1(output)
            Case 1
                outlevel2(output)
            Case 2
                outlevel3(output)
        End Select
    End Sub
    Public Sub outlevel1(output As List(Of String))
        Dim cc0 As New clsCheckOutInItem0
        cc0.tag = Me.keys(0)
        cc0.name = topnodetext
        ' At depth 0 a line is always emitted, carrying "1" or "0" from the top node.
        If topnode.Checked = True Then cc0.chkCheckedFlag = "1" Else cc0.chkCheckedFlag = "0"
        output.Add(cc0.makeString)
    End Sub
    Public Sub outlevel2(output As List(Of String))
        If nodecollection.tagDict.ContainsKey(keys(0)) = False Then Exit Sub
        Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(keys(0))
        For Each cc0 In cc1.tagList
            If cc0.node.Checked = True Then
                cc0.chkCheckedFlag = "1"
                output.Add(cc0.makeString)
            Else
                cc0.chkCheckedFlag = "0"
            End If
        Next
    End Sub
    ''' <summary>
    ''' Keys that have no group in tagDict are skipped.
    ''' </summary>
    Public Sub outlevel3(output As List(Of String))
        For Each key In keys
            If nodecollection.tagDict.ContainsKey(key) = True Then
                Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(key)
                processlist(output, cc1)

            End If
        Next
    End Sub
    Public Sub processlist(output As List(Of String), nodelist As clsCheckOutInItem1)
        For Each lstnode In nodelist.tagList
            If lstnode.node.Checked = True Then
                lstnode.chkCheckedFlag = "1"
                output.Add(lstnode.makeString)
            Else
                lstnode.chkCheckedFlag = "0"
            End If
        Next
    End Sub
    ''' <summary>
    ''' Unlike processlist, this returns names only and leaves the flags untouched.
    ''' </summary>
    Public Sub processlistCheckedIn(output As List(Of String), nodelist As clsCheckOutInItem1)
        For Each lstnode In nodelist.tagList
            If lstnode.node.Checked = True Then output.Add(lstnode.name)
        Next
    End Sub
    Public Sub addnodes()
        Select Case Me.depth
            Case 0
                addLevel1()
            Case 1
                addlevel2()
            Case 2
                addlevel3()
        End Select
    End Sub
    Public Sub addlevel2()
        If nodecollection.tagDict.ContainsKey(Me.keys(0)) = False Then Exit Sub
        Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(Me.keys(0))
        For Each cc0 In cc1.tagList
            ' The node shows the text that lookupGUID returns for the name, while name itself
            ' stays unchanged for output.
            Dim tid As String = zdat.shareGUIDS.lookupGUID(cc0.name)
            cc0.node = topnode.Nodes.Add(tid)
            Select Case cc0.chkCheckedFlag
                Case "1"
                    cc0.node.Checked = True
                    cc0.node.StateImageIndex = 1
                Case Else
                    cc0.node.Checked = False
                    cc0.node.StateImageIndex = 0
            End Select
        Next
        topnode.StateImageIndex = figuretopsetting(cc1.tagList)
    End Sub
    ''' <summary>
    ''' Returns 1 when no entry is unchecked, 0 when none is checked, and 2 otherwise. For example,
    ''' three entries with two checked give no1=2 and no0=1, so the result is 2. An empty list gives
    ''' 1.
    ''' </summary>
    Public Function figuretopsetting(nodelist As List(Of clsCheckOutInItem0)) As Integer
        Dim no1 As Integer = 0
        Dim no0 As Integer = 0
        For Each nd In nodelist
            If nd.node.Checked = True Then no1 += 1 Else no0 += 1
        Next
        If no0 = 0 Then
            Return 1
        ElseIf no1 = 0 Then
            Return 0
        End If
        Return 2
    End Function
    Public Sub addlevel3()
        Dim tp As TreeNode = topnode
        Dim nl As New List(Of TreeNode)
        ' keys is indexed with the subtext position, so keys needs at least as many items as
        ' subtext. Positions whose key has no group add no child and do not count toward the
        ' parent state.
        For k = 0 To Me.subtext.Count - 1
            If nodecollection.tagDict.ContainsKey(Me.keys(k)) = True Then
                Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(Me.keys(k))
                nl.Add(addnodesfromlist(Me.subtext(k), tp, cc1))
            Else

            End If
        Next
        tp.StateImageIndex = figuretopsetting(nl, True)
    End Sub
    ''' <summary>
    ''' Works from the children's state images rather than entries. It returns 2 if any child is
    ''' mixed and otherwise 1 when no child is unchecked. For example, children {1, 2} give 2 and
    ''' {1, 1} give 1. The something argument only tells this overload apart from the one above.
    ''' </summary>
    Public Function figuretopsetting(nodelist As List(Of TreeNode), something As Boolean) As Integer
        Dim no1 As Integer = 0
        Dim no0 As Integer = 0
        Dim noX As Integer = 0
        For Each nd In nodelist
            Select Case nd.StateImageIndex
                Case 0
                    no0 += 1
                Case 1
                    no1 += 1
                Case 2
                    noX += 1
            End Select
        Next
        If noX <> 0 Then
            Return 2
        ElseIf no0 = 0 Then
            Return 1
        End If
        Return 0
    End Function
    Public Function addnodesfromlist(nodename As String,
                                     topnode As TreeNode,
                                     list As clsCheckOutInItem1) As TreeNode
        ' The topnode parameter hides the field, so the group node goes under the node passed in.
        Dim res As TreeNode = topnode.Nodes.Add(nodename)
        For Each cc0 In list.tagList
            Dim tid As String = zdat.shareGUIDS.lookupGUID(cc0.name)
            cc0.node = res.Nodes.Add(tid)
            Select Case cc0.chkCheckedFlag
                Case "1"
                    cc0.node.Checked = True
                    cc0.node.StateImageIndex = 1
                Case Else
                    cc0.node.Checked = False
                    cc0.node.StateImageIndex = 0
            End Select
        Next
        res.StateImageIndex = figuretopsetting(list.tagList)
        Return res


    End Function
    ''' <summary>
    ''' Every entry sets the top node in turn, so the last entry in the group decides its final
    ''' state.
    ''' </summary>
    Public Sub addLevel1()
        If nodecollection.tagDict.ContainsKey(Me.keys(0)) = False Then Exit Sub
        Dim cc1 As clsCheckOutInItem1 = nodecollection.tagDict(Me.keys(0))
        For Each cc0 In cc1.tagList
            ' An entry with a blank name is forced to checked.
            If Trim(cc0.name) = "" Then cc0.chkCheckedFlag = "1"

            Select Case cc0.chkCheckedFlag
                Case "1"
                    topnode.Checked = True
                    topnode.StateImageIndex = 1
                Case Else
                    topnode.Checked = False
                    topnode.StateImageIndex = 0
            End Select

        Next


    End Sub
End Class
