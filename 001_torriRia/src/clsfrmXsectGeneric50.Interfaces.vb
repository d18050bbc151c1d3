Partial Public Class clsfrmXsectGeneric50
    ''' <summary>
    ''' The band's own id among the collected section data is its profile GUID.
    ''' </summary>
    Public Function GUID() As String Implements IXsectCollect.GUID
        Return newData.baseSettings.profileGUID
    End Function
    Public ReadOnly Property FIDCollect As String Implements IXsectCollect.FIDCollect
        Get
            Return FID
        End Get
    End Property

    ''' <summary>
    ''' A section band keeps no plot lists, so these do nothing, as in the other section bands.
    ''' </summary>
    Public Sub setUpClone(dataEntryObject As IMultiPlotting, parent As clsObjPlotItems1) Implements IMultiPlotting.setUpClone
    End Sub
    Public Sub createPlotLists(globals As clsObjGlobals) Implements IMultiPlotting.createPlotLists
    End Sub
    Public Function returnPlotListName() As String Implements IMultiPlotting.returnPlotListName
        Return Nothing
    End Function
End Class
