' Holds one subgrade-variation record as an ordered list of clsDataStorage fields and converts it
' to and from a line of text. The constructor fixes the order of formVar: the type field first,
' the GUID second, then the textbox fields, and the combo last. makestring and breakString both
' walk formVar by position, so that order is the line layout. makestring gives the record a new
' GUID when its GUID is blank. breakString never overwrites position 0, so the type field keeps
' the value the constructor set. formString builds a short one-line summary for display.
Option Compare Text
Public Class clsDATfrmLinearSubgradeVary : Implements ISomeData, IDataOut

    Private itemDataID As clsDataStorage
    Public guid As clsDataStorage
    Public txtEndChainage As clsDataStorage 
    Public txtStartChainage As clsDataStorage 
    Public txtCode1 As clsDataStorage 
    Public txtCode2 As clsDataStorage 
    Public txtLayerNo As clsDataStorage 
    Public txtDepth1 As clsDataStorage 
    Public txtDepth2 As clsDataStorage 
    Public txtMaterial As clsDataStorage 
    Public txtInsideSlope As clsDataStorage 
    Public txtOutsideSlope As clsDataStorage 
    Public txtInsideTopExtension As clsDataStorage 
    Public txtOutsideTopExtend As clsDataStorage 
    Public cboExtend As clsDataStorage 

    Private _rowNum As Integer
    ''' <summary>
    ''' Nothing in this class sets showID to True, so formString never appends the FID.
    ''' </summary>
    Private showID As Boolean = False

    Public formVar As New List(Of clsDataStorage)


    ''' <summary>
    ''' Reading GroupHide always returns False, and the setter discards whatever value it is given.
    ''' </summary>
    Public Property GroupHide As Boolean Implements ISomeData.GroupHide
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property


    Public Property GridRow As Integer Implements ISomeData.GridRow
        Get
            Return _rowNum
        End Get
        Set(value As Integer)
            _rowNum = value
        End Set
    End Property



    Public Sub New()
        ' The type field is filled from FID, which is "100", so the first item written by
        ' makestring identifies the record kind.
        itemDataID = New clsDataStorage("TYPE", "", controltype.nonformItem)
        itemDataID.setTextAndCompute(Me.FID, 0)
        formVar.Add(itemDataID)

        guid = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(guid)


        txtEndChainage = New clsDataStorage("txtEndChainage", "", controltype.textbox)
        formVar.Add(txtEndChainage)


        txtStartChainage = New clsDataStorage("txtStartChainage", "", controltype.textbox)
        formVar.Add(txtStartChainage)


        txtCode1 = New clsDataStorage("txtCode1", "", controltype.textbox)
        formVar.Add(txtCode1)

        txtCode2 = New clsDataStorage("txtCode2", "", controltype.textbox)
        formVar.Add(txtCode2)

        txtLayerNo = New clsDataStorage("txtLayerNo", "", controltype.textbox)
        formVar.Add(txtLayerNo)

        txtDepth1 = New clsDataStorage("txtDepth1", "", controltype.textbox)
        formVar.Add(txtDepth1)

        txtDepth2 = New clsDataStorage("txtDepth2", "", controltype.textbox)
        formVar.Add(txtDepth2)

        txtMaterial = New clsDataStorage("txtMaterial", "", controltype.textbox)
        formVar.Add(txtMaterial)

        txtInsideSlope = New clsDataStorage("txtInsideSlope", "", controltype.textbox)
        formVar.Add(txtInsideSlope)

        txtOutsideSlope = New clsDataStorage("txtOutsideSlope", "", controltype.textbox)
        formVar.Add(txtOutsideSlope)

        txtInsideTopExtension = New clsDataStorage("txtInsideTopExtension", "", controltype.textbox)
        formVar.Add(txtInsideTopExtension)

        txtOutsideTopExtend = New clsDataStorage("txtOutsideTopExtend", "", controltype.textbox)
        formVar.Add(txtOutsideTopExtend)


        ' This is the only combo field, and it is bound to comboSpecial.subgradeVariations100,
        ' unlike the plain textboxes above.
        cboExtend = New clsDataStorage("cboExtend", "", controltype.combo, comboSpecial.subgradeVariations100)
        formVar.Add(cboExtend)

    End Sub

    ''' <summary>
    ''' The interface overload adds exactly one line, the text from the parameterless makestring.
    ''' </summary>
    Public Sub makestring(output As List(Of String)) Implements ISomeData.makestring
        output.Add(makestring())
    End Sub

    Function makestring() As String
        Dim s As New Text.StringBuilder
        ' Writing the record also changes it: the GUID is created here the first time the record
        ' is saved, and it stays on the record afterwards.
        If Trim(guid.text) = "" Then guid.text = System.Guid.NewGuid().ToString
        For Each aForm In formVar
            appendItem(s, aForm.text)
        Next
        makestring = s.ToString

    End Function

    ''' <summary>
    ''' The text is split on "|", and pieces are matched to formVar by index.
    ''' </summary>
    Public Sub breakString(data As String)
        Dim bits() As String = Split(data, "|")

        Dim n As Integer = formVar.Count - 1
        ' The loop starts at 1 so the stored type field is kept, and it stops when either the
        ' pieces or the fields run out. With 15 fields, n is 14, so a line of 20 pieces fills only
        ' indexes 1 to 14. Fields with no matching piece keep their previous text.
        For i = 1 To UBound(bits)
            If i > n Then Exit For
            formVar(i).setTextAndCompute(bits(i), 0)
        Next i

    End Sub


    Public Function FID() As String Implements IDataOut.FID
        ' The integer 100 is converted implicitly to the String "100".
        FID = 100
    End Function

    Public Function formString() As String Implements IDataOut.formString
        formString = ""
        ' For example, start 100, end 200, codes A and B, and layer 2 give "100  200  A  B  L=2",
        ' with two spaces between items.
        formString = formString & txtStartChainage.text & "  " & txtEndChainage.text & "  " & txtCode1.text & "  " & txtCode2.text & "  " & "L=" & txtLayerNo.text
        If showID Then
            formString = formString & " " & Me.FID
        End If

    End Function

    Public Function getGUID() As String Implements IDataOut.getGUID
        getGUID = guid.text
    End Function

    Public Function itemDescription() As String Implements IDataOut.itemDescription
        itemDescription = GETTEXT(-9999, "Subgrade Variation")

    End Function

    Public Sub setGUID(guidVal As String) Implements IDataOut.setGUID
        guid.text = guidVal
    End Sub

    Public Function displayVar() As List(Of clsDataStorage) Implements IDataOut.displayVar
        Return formVar
    End Function

    ''' <summary>
    ''' The macro text is the same as itemDescription.
    ''' </summary>
    Public Function macroString() As String Implements IDataOut.macroString
        macroString = itemDescription()
    End Function
End Class
