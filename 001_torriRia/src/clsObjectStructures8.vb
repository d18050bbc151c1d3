''' <summary>
''' Object plan with file id 8 that meets IObjectPlan, but only fidIOBJ does anything; every other
''' member has an empty body, so the functions return their type's default (Nothing for strings, 0
''' for the id, False for isdeletedIOBJ), reads and writes touch no file, and redraws draw nothing.
''' </summary>
Public Class clsObjectStructures8
    Implements IObjectPlan
    Public Sub breakstringIOBJ(data As String) Implements IObjectPlan.breakstringIOBJ

    End Sub

    Public Sub deleteitemIOBJ(itemnum As Integer) Implements IObjectPlan.deleteitemIOBJ

    End Sub

    ''' <summary>
    ''' The getter always returns 0 and the setter discards its value, so an assigned id is not
    ''' kept.
    ''' </summary>
    Public Property itemIDIOBJ As Integer Implements IObjectPlan.itemIDIOBJ
        Get

        End Get
        Set(value As Integer)

        End Set
    End Property

    Public Function makeformstringIOBJ() As String Implements IObjectPlan.makeformstringIOBJ

    End Function

    Public Function makestringIOBJ() As String Implements IObjectPlan.makestringIOBJ

    End Function

    Public Sub readIOBJ(specifiedfile As String) Implements IObjectPlan.readIOBJ

    End Sub

    Public Sub readIOBJ(data() As String) Implements IObjectPlan.readIOBJ

    End Sub

    Public Sub redrawIOBJ(vp As List(Of clsARDViewport), scale As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singlepoint As Boolean) Implements IObjectPlan.redrawIOBJ

    End Sub

    Public Sub redrawOneIOBJ(itemnum As Integer) Implements IObjectPlan.redrawOneIOBJ

    End Sub

    Public Sub writeIOBJ(specifiedfile As String) Implements IObjectPlan.writeIOBJ

    End Sub

    Public Function fidIOBJ() As Integer Implements IObjectPlan.fidIOBJ
        Return 8
    End Function

    ''' <summary>
    ''' Returns Nothing, as no path is built.
    ''' </summary>
    Public Function objectfilename() As String

    End Function


    Public Sub addCopyToDescriptionIOBJ() Implements IObjectPlan.addCopyToDescriptionIOBJ

    End Sub

    Public Function isdeletedIOBJ() As Boolean Implements IObjectPlan.isdeletedIOBJ

    End Function
End Class
