Option Compare Text
Option Strict Off
Option Explicit On
Imports Teigha.DatabaseServices

''' <summary>
''' One bucket per viewport key. viewportNumber is -1 for the ZM0- bucket.
''' </summary>
Public Class clsViewportLayers0
    Public viewportNumber As Integer 'always the ZMnbr indexth column
    Public layernames As New List(Of String)
    Public layerobjids As New ObjectIdCollection
End Class
Public Class clsViewportLayers1
    ''' <summary>
    ''' ZM0- layers are thawed and numbered viewport layers are frozen. Names with no bucket are
    ''' left untouched.
    ''' </summary>
    Public Sub addlayer(layername As String, layer As LayerTableRecord)
        Dim bucket As clsViewportLayers0
        bucket = getbucket(layername)
        If bucket IsNot Nothing Then
            bucket.layernames.Add(layername)
            bucket.layerobjids.Add(layer.ObjectId)
            If bucket.viewportNumber < 0 Then
                layer.IsFrozen = False
            Else
                layer.IsFrozen = True
            End If
        End If

    End Sub


    Public viewportlists As New Dictionary(Of String, clsViewportLayers0)
    Public Function getbucket(layername As String) As clsViewportLayers0
        Dim zm0dash As String = "ZM0-", tt As String
        ' Option Compare Text makes this match without regard to case.
        If Mid(layername, 1, 4) = zm0dash Then
            tt = zm0dash
            If viewportlists.ContainsKey(tt) Then
                Return viewportlists(tt)
            Else
                Dim rv As New clsViewportLayers0
                rv.viewportNumber = -1
                viewportlists.Add(tt, rv)
                Return rv
            End If
        End If
        ' the layer name is formed from layoutname-layer
        ' for a viewport view then the layout name is "" and
        ' then the layername is 'ZM-n-xxxx' where n is the viewport number in zmdata, and xxxx is the ARD layer name after ZM-n
        ' for the independent layout then the layer is just '-xxxxx'
        Dim dd() As String
        ' Splits into at most three parts, so dashes after the viewport number stay in the layer
        ' name.
        dd = Split(layername, "-", 3, CompareMethod.Text)
        If dd(0) = "ZM" Then
            tt = "ZM-" + dd(1)
            If viewportlists.ContainsKey(tt) Then
                Return viewportlists(tt)
            Else
                Dim rv As New clsViewportLayers0
                ' The number text converts implicitly to Integer under Option Strict Off.
                rv.viewportNumber = dd(1)
                viewportlists.Add(tt, rv)
                Return rv
            End If

        End If
        Return Nothing
    End Function
    Public Function totallist() As ObjectIdCollection
        Dim rv As New ObjectIdCollection
        For Each kvp As KeyValuePair(Of String, clsViewportLayers0) In viewportlists
            For Each dbid As ObjectId In kvp.Value.layerobjids
                rv.Add(dbid)
            Next
        Next
        Return rv
    End Function
    Public Sub New()
    End Sub
End Class
