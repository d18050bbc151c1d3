' Holds one road layer's display settings, keyed by code: colour values, layer and style override
' choices and draw flags kept as strings. makeString and breakString turn it to and from one
' pipe-separated line led by the FID tag. deepClone copies every field into another instance, and
' CompareTo orders instances by code.
Option Compare Text

Public Class clsRoadLayerDisplay0
    Implements IComparable


    Public code As String
    Public cboLayerForColour As String
    Public currentRed As Integer
    Public currentBlue As Integer
    Public currentgreen As Integer
    Public currentTransp As Integer
    Public cboAutoStoreLayerOverR As String
    Public cboAutoStoreStyleOverR As String
    Public chkAutoDraw As String
    Public chkDraw2D As String
    Public chkDraw3D As String
    Public cbo2DPolyStyleOverR As String
    Public cbo3DPolyStyleOverR As String

    ''' <summary>
    ''' Copies into the newitem argument rather than returning a new object. The fields are strings
    ''' and integers, so nothing is shared afterwards.
    ''' </summary>
    Public Sub deepClone(ByVal newitem As clsRoadLayerDisplay0)
        With newitem
            .code = code
            .cboLayerForColour = cboLayerForColour
            .currentRed = currentRed
            .currentBlue = currentBlue
            .currentgreen = currentgreen
            .currentTransp = currentTransp
            .cboAutoStoreLayerOverR = cboAutoStoreLayerOverR
            .cboAutoStoreStyleOverR = cboAutoStoreStyleOverR
            .chkAutoDraw = chkAutoDraw
            .chkDraw2D = chkDraw2D
            .chkDraw3D = chkDraw3D
            .cbo2DPolyStyleOverR = cbo2DPolyStyleOverR
            .cbo3DPolyStyleOverR = cbo3DPolyStyleOverR

        End With

    End Sub
    Public Function makeString() As String
        Dim newData As String
        ' Fields follow the FID tag in a fixed order, colour as red, blue, green, and each is
        ' followed by |. The line therefore splits into 15 parts with the last one empty, and
        ' breakString reads positions 1 to 13.
        newData = FID() & "|" & code & "|" & cboLayerForColour & "|" & currentRed & "|" & currentBlue & "|" & currentgreen & "|"
        newData = newData & currentTransp & "|" & cboAutoStoreLayerOverR & "|" & cboAutoStoreStyleOverR & "|"
        newData = newData & chkAutoDraw & "|" & chkDraw2D & "|" & chkDraw3D & "|" & cbo2DPolyStyleOverR & "|"
        newData = newData & cbo3DPolyStyleOverR & "|"
        Return newData
    End Function
    Public Function Key() As String
        Return Trim(UCase(code))
    End Function
    Public Sub breakString(ByVal data As String)
        Dim itm As String
        Dim thing() As String
        itm = data
        thing = Split(itm, "|")
        ' Index 0, the FID tag, is not checked. Val turns non-numeric colour text into 0, and a
        ' line with fewer than 14 fields fails at the first missing index.
        code = thing(1)
        cboLayerForColour = thing(2)
        currentRed = Val(thing(3))
        currentBlue = Val(thing(4))
        currentgreen = Val(thing(5))
        currentTransp = Val(thing(6))
        cboAutoStoreLayerOverR = thing(7)
        cboAutoStoreStyleOverR = thing(8)
        chkAutoDraw = thing(9)
        chkDraw2D = thing(10)
        chkDraw3D = thing(11)
        cbo2DPolyStyleOverR = thing(12)
        cbo3DPolyStyleOverR = thing(13)
    End Sub
    Public Function FID() As String
        Return "RoadLayDisp"
    End Function
    Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If obj Is Nothing Then Return -1
        Dim param As clsRoadLayerDisplay0
        param = obj
        If UCase(code) < UCase(param.code) Then Return -1
        If UCase(code) = UCase(param.code) Then Return 0
        Return 1
    End Function
End Class
