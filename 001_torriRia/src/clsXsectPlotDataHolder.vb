' Abstract base for plot data holders. It creates the shared location list and makes subclasses
' supply initialise and the two reset routines.
Imports System.Collections.Generic

Public MustInherit Class clsXsectPlotDataHolder
    Public location As List(Of Integer)

    Public MustOverride Sub initialise()

    Public MustOverride Sub resetEveryThing()

    Public MustOverride Sub resetClassInPutData()

    Public Sub New()
        Me.location = New List(Of Integer)
    End Sub

End Class
