''' <summary>
''' Supplies the shared name lists behind property-grid drop-downs, converters that turn each list
''' into a fixed choice, display-name and description attributes whose text passes through
''' belvetecTrans.replace, and serializable geometry types such as points, segments, arcs, edges,
''' breaklines, triangles and feature lines. Other code fills the lists in AJEBCSDLists. Each
''' converter copies its list whenever the grid asks for values, so a list changed later shows up
''' the next time a drop-down opens. The geometry classes are mostly public-field holders, linked to
''' each other by integer vertex and triangle indices.
''' </summary>
Public Class AJEBCSDLists
    ''' <summary>
    ''' Shared lists: every converter below reads these same list objects, so filling or clearing
    ''' one changes what its matching drop-down offers.
    ''' </summary>
    Public Shared codeList As New List(Of String)
    Public Shared alignmentList As New List(Of String)
    Public Shared stringList As New List(Of String)
    Public Shared surfaceList As New List(Of String)
    Public Shared templateList As New List(Of String)

End Class

''' <summary>
''' Drop-down source for a string property. GetStandardValues hands the grid a fresh copy of
''' codeList, and the two True overrides make the grid show a list and accept only its entries
''' rather than free text.
''' </summary>
Public Class AJEBPGCodeList
    Inherits ComponentModel.StringConverter

    Public Overrides Function GetStandardValues(context As ComponentModel.ITypeDescriptorContext) _
            As ComponentModel.TypeConverter.StandardValuesCollection

        ' setupList runs on every request, so the values reflect the shared list at the moment the
        ' drop-down opens, not at the moment the converter was created.
        Return New ComponentModel.TypeConverter.StandardValuesCollection(setupList)
    End Function

    Public Overrides Function GetStandardValuesSupported(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Copies the list into a VB Collection, which implements IList; an empty shared list yields an
    ''' empty drop-down rather than an error.
    ''' </summary>
    Public Function setupList() As IList
        Dim clst As New Collection
        For Each itm As String In AJEBCSDLists.codeList
            clst.Add(itm)
        Next
        Return clst
    End Function

    Public Sub New()

    End Sub
End Class

''' <summary>
''' Same pattern as AJEBPGCodeList but fed from alignmentList, so a property using it can only be
''' set to a listed alignment name.
''' </summary>
Public Class AJEBPGAlignmentList
    Inherits ComponentModel.StringConverter

    Public Overrides Function GetStandardValues(context As ComponentModel.ITypeDescriptorContext) _
            As ComponentModel.TypeConverter.StandardValuesCollection

        Return New ComponentModel.TypeConverter.StandardValuesCollection(setupList)
    End Function

    Public Overrides Function GetStandardValuesSupported(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Function setupList() As IList
        Dim clst As New Collection
        For Each itm As String In AJEBCSDLists.alignmentList
            clst.Add(itm)
        Next
        Return clst
    End Function

    Public Sub New()

    End Sub
End Class

''' <summary>
''' Same drop-down pattern over stringList; with no constructor declared, the default parameterless
''' one is used.
''' </summary>
Public Class AJEBPGStringList
    Inherits ComponentModel.StringConverter

    Public Overrides Function GetStandardValues(context As ComponentModel.ITypeDescriptorContext) _
            As ComponentModel.TypeConverter.StandardValuesCollection

        Return New ComponentModel.TypeConverter.StandardValuesCollection(setupList)
    End Function

    Public Overrides Function GetStandardValuesSupported(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Function setupList() As IList
        Dim clst As New Collection
        For Each itm As String In AJEBCSDLists.stringList
            clst.Add(itm)
        Next

        Return clst
    End Function
End Class

''' <summary>
''' Same drop-down pattern over surfaceList, copied afresh on each request.
''' </summary>
Public Class AJEBPGSurfaceList
    Inherits ComponentModel.StringConverter

    Public Overrides Function GetStandardValues(context As ComponentModel.ITypeDescriptorContext) _
            As ComponentModel.TypeConverter.StandardValuesCollection

        Return New ComponentModel.TypeConverter.StandardValuesCollection(setupList)
    End Function

    Public Overrides Function GetStandardValuesSupported(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Function setupList() As IList
        Dim clst As New Collection
        For Each itm As String In AJEBCSDLists.surfaceList
            clst.Add(itm)
        Next
        Return clst
    End Function
End Class

''' <summary>
''' Same pattern over templateList, with one extra fixed choice appended.
''' </summary>
Public Class AJEBPGTemplateList
    Inherits ComponentModel.StringConverter

    Public Overrides Function GetStandardValues(context As ComponentModel.ITypeDescriptorContext) _
            As ComponentModel.TypeConverter.StandardValuesCollection

        Return New ComponentModel.TypeConverter.StandardValuesCollection(setupList)
    End Function

    Public Overrides Function GetStandardValuesSupported(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(context As ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Function setupList() As IList
        Dim clst As New Collection
        For Each itm As String In AJEBCSDLists.templateList
            clst.Add(itm)
        Next
        ' Auto is added to the copy, not to the shared list, so on each call it appears last and
        ' exactly once. It is offered even when templateList is empty. For example, templateList
        ' T1, T2 gives T1, T2, Auto.
        clst.Add("Auto")
        Return clst
    End Function
End Class


''' <summary>
''' Display name that passes the stored text through belvetecTrans.replace on every read, not
''' once at construction.
''' </summary>
Public Class BELVETECDisplayNameAttribute
    Inherits System.ComponentModel.DisplayNameAttribute

    Public Sub New(ByVal pBaseName As String)
        MyBase.New(pBaseName)
    End Sub

    ''' <summary>
    ''' Only the local copy is handed to replace, so the stored base text stays untranslated and
    ''' each read starts again from it.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim baseName As String = MyBase.DisplayName
            belvetecTrans.replace(baseName)
            Return baseName
        End Get
    End Property
End Class

''' <summary>
''' Description counterpart of BELVETECDisplayNameAttribute. The text is passed through
''' belvetecTrans.replace on every read.
''' </summary>
Public Class BELVETECDescriptionAttribute
    Inherits System.ComponentModel.DescriptionAttribute

    Public Sub New(ByVal pBaseName As String)
        MyBase.New(pBaseName)
    End Sub

    ''' <summary>
    ''' Works like the DisplayName getter: only the local copy is passed to replace, and the base
    ''' description itself is left unchanged.
    ''' </summary>
    Public Overrides ReadOnly Property description() As String
        Get
            Dim baseName As String = MyBase.description
            belvetecTrans.replace(baseName)
            Return baseName
        End Get
    End Property
End Class

''' <summary>
''' Acts only as a container for nested geometry types. Each nested class carries Serializable as
''' well, because serialization needs every type it reaches to be marked.
''' </summary>
<Serializable>
Public Class BELVETECGeom
    <Serializable>
    Public Class featureLine
        Public name As String
        Public stringName As String
        Public code As String
        Public pointList As New List(Of point)

        Public Sub New(ByVal name As String)
            Me.name = name
        End Sub

        ''' <summary>
        ''' Keeps the caller's list object rather than a copy, so later changes through either
        ''' reference are shared. The one-argument form starts with its own empty list instead.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal pointList As List(Of point))
            Me.name = name
            Me.pointList = pointList
        End Sub

    End Class

    <Serializable>
    Public Class vip
        Public chainage As Double
        Public level As Double
        Public vcLength As Double

        Public Sub New(ByVal chainage As Double,
                       ByVal level As Double,
                       ByVal vcLength As Double)
            Me.chainage = chainage
            Me.level = level
            Me.vcLength = vcLength
        End Sub
    End Class

    <Serializable>
    Public Class breakline
        Public V1 As Integer
        Public V2 As Integer
        ''' <summary>
        ''' True from construction on; no constructor here clears it.
        ''' </summary>
        Public addedToSurface As Boolean = True
        Public Sub New(_V1 As Integer, _V2 As Integer)
            ' Orders the pair so V1 holds the smaller index. Breaklines (5,2) and (2,5) both store
            ' V1=2 and V2=5, so the same pair matches regardless of input order. Equal indices
            ' take the Else branch and store the same value twice.
            If _V1 < _V2 Then
                V1 = _V1
                V2 = _V2
            Else
                V2 = _V1
                V1 = _V2
            End If
        End Sub
    End Class

    <Serializable>
    Public Class edge
        Public V1 As Integer
        Public V2 As Integer
        ''' <summary>
        ''' Both triangle slots start at -1 and keep that value until a constructor or caller
        ''' supplies an index.
        ''' </summary>
        Public Tri1 As Integer = -1
        Public Tri2 As Integer = -1
        Public triInsideEnv As Boolean = False
        Public dontAddAsBreakline As Boolean = False
        Public found As Boolean = False
        Public name As String
        Public addAsBreakline As Boolean = False
        ''' <summary>
        ''' Parses a pipe-separated record, reading positions 0, 1, 3, 4 and 5 and ignoring any
        ''' other position. For example, "3|7|x|12|15|True" gives V1=3, V2=7, Tri1=12, Tri2=15,
        ''' dontAddAsBreakline True and name "3|7". A shorter record leaves the later fields at
        ''' their defaults. Non-numeric text in a numeric slot throws InvalidCastException, and a
        ''' flag other than True or False makes Convert.ToBoolean throw.
        ''' </summary>
        Public Sub New(nameString As String)
            Dim vn() As String = nameString.Split("|")
            Dim p As String
            Dim count As Integer = 0
            For Each p In vn
                Select Case count
                    Case 0
                        V1 = p
                    Case 1
                        V2 = p
                    Case 3
                        Tri1 = p
                    Case 4
                        Tri2 = p
                    Case 5
                        dontAddAsBreakline = Convert.ToBoolean(p)
                End Select
                count += 1
            Next
            ' The name comes from V1 and V2 only, dropping the triangle and flag data. Unlike
            ' breakline, vertex order is kept as given, so 7|3 and 3|7 are different names.
            name = V1 & "|" & V2
        End Sub

        Public Sub New(ByVal V1 As Integer,
                       ByVal V2 As Integer)
            Me.V1 = V1
            Me.V2 = V2
            name = V1 & "|" & V2
        End Sub

        Public Sub New(ByVal V1 As Integer,
                       ByVal V2 As Integer,
                       ByVal Tri1 As Integer,
                       ByVal Tri2 As Integer)

            Me.V1 = V1
            Me.V2 = V2
            Me.Tri1 = Tri1
            Me.Tri2 = Tri2
            name = V1 & "|" & V2
        End Sub

        ''' <summary>
        ''' Default to -1 like Tri1 and Tri2; no constructor sets these.
        ''' </summary>
        Public triNetIndex1 As Integer = -1
        Public triNetIndex2 As Integer = -1

        ''' <summary>
        ''' No constructor touches splitSegment or splitPoint, so splitPoint stays Nothing until a
        ''' caller assigns it.
        ''' </summary>
        Public splitSegment As Boolean = False
        Public splitPoint As point

        ''' <summary>
        ''' Rebuilds the name from the current V1 and V2, so it reflects later changes to them,
        ''' while the name field keeps the value set at construction.
        ''' </summary>
        Public Function returnNameString() As String
            Dim argu As String = V1 & "|" & V2

            Return argu

        End Function


    End Class

    <Serializable>
    Public Class point
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public code As String
        Public chainage As Double
        Public pointNumber As Long
        Public data As String
        Public parentguid As String
        Public color As String

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Object arguments are converted to Double late-bound: numeric strings are accepted,
        ''' non-numeric ones throw InvalidCastException, and a Nothing argument becomes 0.
        ''' </summary>
        Public Sub New(ByVal X As Object,
                       ByVal Y As Object,
                       ByVal Z As Object)
            Me.X = X
            Me.Y = Y
            Me.Z = Z
        End Sub

        ''' <summary>
        ''' Takes an Integer point number plus a plan position; Z and chainage stay at their default
        ''' of 0.
        ''' </summary>
        Public Sub New(ByVal PN As Integer,
                       ByVal X As Double,
                       ByVal Y As Double,
                       ByVal code As String)
            Me.X = X
            Me.Y = Y
            Me.code = code
            Me.pointNumber = PN
        End Sub

        Public Sub New(ByVal X As Object,
                       ByVal Y As Object,
                       ByVal Z As Object, ByVal code As Object)
            Me.X = X
            Me.Y = Y
            Me.Z = Z
            Me.code = code
        End Sub

        Public Sub New(ByVal X As Object,
                       ByVal Y As Object,
                       ByVal Z As Object, ByVal code As Object, ByVal chainage As Object)
            Me.X = X
            Me.Y = Y
            Me.Z = Z
            Me.code = code
            Me.chainage = chainage
        End Sub

        ''' <summary>
        ''' Plan-only form, with Z set to 0 explicitly.
        ''' </summary>
        Public Sub New(ByVal X As Object,
                       ByVal Y As Object)
            Me.X = X
            Me.Y = Y
            Z = 0
        End Sub

        ''' <summary>
        ''' MemberwiseClone makes a shallow copy. Every field is a number or an immutable string, so
        ''' changing the copy does not affect the original.
        ''' </summary>
        Public Overloads Function clone() As point
            Return MemberwiseClone()
        End Function

        ''' <summary>
        ''' Splits on the pipe: "12.5|KB" gives elevation 12.5 and code "KB". "12.5" sets only the
        ''' elevation and leaves the caller's code as it was, and so does a string with three or
        ''' more parts. A non-numeric first part throws on conversion.
        ''' </summary>
        Public Shared Sub returnElevationAndCode(ByVal dataString As String,
                                                 ByRef elevation As Double,
                                                 ByRef code As String)
            Dim a As String() = dataString.Split("|")

            elevation = a(0)
            If a.Count = 2 Then code = a(1)
        End Sub
    End Class

    <Serializable>
    Public Class arc
        Public P0 As point
        Public P1 As point
        Public radius As Double
        Public length As Double
        Public isClockWise As Boolean = True
        Public center As point
        Public startAngle As Double
        Public endAngle As Double

        ''' <summary>
        ''' Stores a direction flag and an optional centre; startAngle and endAngle stay 0.
        ''' </summary>
        Public Sub New(ByVal P0 As point, ByVal P1 As point, ByVal radius As Double, ByVal length As Double, ByVal isClockWise As Boolean, Optional ByVal center As point = Nothing)
            Me.P0 = P0
            Me.P1 = P1
            Me.radius = radius
            Me.length = length
            Me.isClockWise = isClockWise
            Me.center = center
        End Sub

        ''' <summary>
        ''' Angle-based form: length stays 0, center stays Nothing, and isClockWise keeps its
        ''' default of True.
        ''' </summary>
        Public Sub New(ByVal P0 As point, ByVal P1 As point, ByVal radius As Double, ByVal startAngle As Double, ByVal endAngle As Double)
            Me.P0 = P0
            Me.P1 = P1
            Me.radius = radius
            Me.startAngle = startAngle
            Me.endAngle = endAngle
        End Sub
    End Class

    <Serializable>
    Public Class segment
        Public P0 As point
        Public P1 As point

        Public Sub New(ByVal P0 As point, ByVal P1 As point)
            Me.P0 = P0
            Me.P1 = P1
        End Sub

        Public Function getMidPoint() As point
            ' Halving each coordinate before adding gives the average: P0 (0,0,0) and P1 (4,2,6)
            ' give (2,1,3).
            Dim HX As Double = P0.X / 2 + P1.X / 2
            Dim HY As Double = P0.Y / 2 + P1.Y / 2
            Dim HZ As Double = P0.Z / 2 + P1.Z / 2

            Dim returnPoint As New point(HX, HY, HZ)
            Return returnPoint
        End Function

        ''' <summary>
        ''' Plan length only, with Z ignored: (0,0,0) to (3,4,12) gives 5, while get3DLength gives
        ''' 13.
        ''' </summary>
        Public Function getLength() As Double
            Dim dx As Double = Me.P0.X - Me.P1.X
            Dim dy As Double = Me.P0.Y - Me.P1.Y

            Dim length As Double = Math.Sqrt(dx * dx + dy * dy)
            Return length
        End Function

        Public Function get3DLength() As Double
            Dim dx As Double = Me.P0.X - Me.P1.X
            Dim dy As Double = Me.P0.Y - Me.P1.Y
            Dim dz As Double = Me.P0.Z - Me.P1.Z

            Dim length As Double = Math.Sqrt(dx * dx + dy * dy + dz * dz)
            Return length

        End Function

        ''' <summary>
        ''' direction is in radians, measured from +X toward +Y as Math.Cos and Math.Sin expect.
        ''' Start (10,5), direction 0 and distance 3 give an end at (13,5). The end point gets Z 0
        ''' and no code. The segment holds the same startPoint object rather than a copy, and
        ''' distance is ByRef but left unchanged.
        ''' </summary>
        Public Shared Function returnExtendedSegment(ByVal startPoint As point,
                                                     ByVal direction As Double,
                                                     ByRef distance As Double) As segment
            Dim pExt As New point
            pExt.X = startPoint.X + distance * Math.Cos(direction)
            pExt.Y = startPoint.Y + distance * Math.Sin(direction)

            Dim returnArgu As New segment(startPoint, pExt)

            Return returnArgu
        End Function


    End Class

    <Serializable>
    Public Class triangle
        Public V1 As Integer
        Public V2 As Integer
        Public V3 As Integer

        Public index As Integer
        ''' <summary>
        ''' Starts empty; the constructor fills only the three vertex indices and leaves index at 0.
        ''' </summary>
        Public edgeList As New List(Of edge)

        Public Sub New(ByVal V1 As Integer,
                       ByVal V2 As Integer,
                       ByVal V3 As Integer)
            Me.V1 = V1
            Me.V2 = V2
            Me.V3 = V3
        End Sub


    End Class

End Class
