' Test data item for clsBinaryTree: each carries one integer key, Number, compared numerically.
' DataExists returns True, so AddElement never rejects one.
Option Strict On
Public Class clsTreeTest
    Inherits clsLeafData
    Public Number As Integer
    '-----------------------
    Public Overrides Function DebugDumpText() As String
        DebugDumpText = Trim(Str(Number))
    End Function
    '-------------------------
    Public Overrides Sub Dispose()
    End Sub
    '---------------------
    Public Overrides Function IsEqualTo(ByVal OtherLeaf As clsLeafData, _
                                        ByRef AmGreaterThan As Boolean) As Boolean
        ' OtherLeaf must also be a clsTreeTest, or the CType below throws InvalidCastException.
        Dim OtherNumber As Integer
        Dim OtherData As clsTreeTest
        '----------------------------
        OtherData = CType(OtherLeaf, clsTreeTest)
        OtherNumber = OtherData.Number
        ' Example: 7 against 4 sets AmGreaterThan True and returns False, so the tree goes right;
        ' 4 against 4 returns True.
        AmGreaterThan = Number > (OtherNumber)
        If (Number = OtherNumber) Then Return True
    End Function
    '-------------------------------------------------
    Sub New(Optional ByVal StartNumber As Integer = 0)
        'Constructor sub for new leaf
        '----------------------------
        Number = StartNumber
    End Sub
    '------------------------------------
    Public Overrides Function DataExists() As Boolean
        Return True
    End Function
End Class
