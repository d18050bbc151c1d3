Imports System.Windows.Forms
Public Class clsControl
    Implements System.IComparable
    Public name As String
    Public conType As String
    Public xLoc, yLoc As Integer
    Public mapx As Integer, mapy As Integer 'locations stored relative to the first control
    Public parentName As String
    Public cText As String 'text in control
    Public used As Boolean = False
    Public columns As String 'if a combo box the columns text
    Public imageName As String
    Public theCOntrol As Control


    ''' <summary>
    ''' Orders by xLoc, then yLoc. Equal locations return 0, and Nothing sorts after any
    ''' control.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal obj As Object) As Integer _
            Implements System.IComparable.CompareTo
        If obj Is Nothing Then
            Return -1
        End If

        Dim otherControl As clsControl = CType(obj, clsControl)
        If xLoc < otherControl.xLoc Then
            Return -1
        ElseIf xLoc = otherControl.xLoc Then
            If yLoc < otherControl.yLoc Then
                Return -1
            ElseIf yLoc = otherControl.yLoc Then
                Return 0
            Else
                Return 1
            End If
        Else
            Return 1
        End If
    End Function ' CompareTo
End Class
