' Holds one grid row of the widen entry: an offset type, an object identifier text and an inactive
' flag of "1" or "0". makestring joins the three with "|", and breakstring splits them back by
' position. getNetoBJECTid turns the identifier into a drawing ObjectId.
Option Compare Text
Option Explicit On

Imports BricscadApp
Imports Teigha.DatabaseServices

Public Class clsEd2Class58Grid
    Public offsetType As String
    Public comObjectID As String

    Public inactive As String

    Public netobjectIDLayer As List(Of ObjectId)


    Public netObjectID As ObjectId = Nothing

    Public Function makestring() As String
        makestring = Me.offsetType + "|" + Me.comObjectID + "|" + inactive
    End Function
    Public Sub breakstring(ByVal data As String)
        Dim holder() As String

        ' Needs at least three "|"-separated pieces; fewer pieces throw an index exception to the
        ' caller.
        holder = Split(data, "|", , CompareMethod.Text)
        Me.offsetType = holder(0)

        Me.comObjectID = holder(1)

        Me.inactive = holder(2)
    End Sub

    Sub clearObjects()
        ' Must run before addObjIDToLayerList, because netobjectIDLayer starts as Nothing.
        netobjectIDLayer = New List(Of ObjectId)
    End Sub

    Public Sub getNetoBJECTid()
        Dim acadDoc As AcadDocument

        If Trim(Me.comObjectID) = "" Then
            Me.netObjectID = Nothing
            Exit Sub
        End If
        acadDoc = clsACW.acadDWG()


        Try
            Dim acadEnt As BricscadDb.AcadEntity
            Dim holder() As String
            ' The handle is the second "-"-separated piece of comObjectID. An identifier with no
            ' "-", or a handle that cannot be found, lands in the Catch and leaves netObjectID as
            ' Nothing.
            holder = Split(Me.comObjectID, "-", , CompareMethod.Text)
            acadEnt = acadDoc.HandleToObject(holder(1))
            Me.netObjectID = New ObjectId(acadEnt.ObjectID)

        Catch ex As Exception
            Me.netObjectID = Nothing
        End Try

    End Sub
    Public Sub addObjIDToLayerList(ByVal objid As ObjectId)
        netobjectIDLayer.Add(objid)
    End Sub

    Public Sub New()

    End Sub


End Class
