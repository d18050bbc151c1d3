' Two small records each save themselves as one "|"-delimited string and read it back. makeString
' writes the fields in a fixed order, each followed by "|". breakString splits the string and
' assigns the fields by position.
Option Compare Text
Public Class clsPlotTextItems
  Public lineNo As Integer
  Public itemName As String
  Public prefix As String
  Public suffix As String
  Public decimals As Integer
  Public omit As String = "1"
  Public Function makeString() As String
    Dim temp As String = ""
    temp = temp & lineNo.ToString & "|"
    temp = temp & itemName & "|"
    temp = temp & prefix & "|"
    temp = temp & suffix & "|"
    temp = temp & decimals.ToString & "|"
    temp = temp & omit & "|"
    Return temp
  End Function
  ''' <summary>
  ''' Because of On Error Resume Next, a short input such as "2|Heading" sets lineNo 2 and itemName
  ''' "Heading" and leaves prefix onward unchanged, since indexing past the array raises an error
  ''' that is skipped. Val turns non-numeric text into 0.
  ''' </summary>
  Public Sub breakString(data As String)
    Dim tempString() As String
    tempString = Split(data, "|")
    On Error Resume Next
    lineNo = Val(tempString(0))
    itemName = tempString(1)
    prefix = tempString(2)
    suffix = tempString(3)
    decimals = Val(tempString(4))
    omit = tempString(5)
  End Sub
End Class
 

Public Class clsTextLineNoSpecification
  Public spacing As Double
  Public lineNumber As Integer
  Public layerName As String = "0"
  Public textStyle As String = "Standard"
  Public textHeight As Double = 2.5
  ''' <summary>
  ''' spacing is not written, so a round trip leaves it at 0 and callers set it afterwards.
  ''' </summary>
  Public Function makeString() As String
    Dim temp As String = ""
    temp = temp & lineNumber.ToString & "|"
    temp = temp & layerName & "|"
    temp = temp & textStyle & "|"
    temp = temp & textHeight.ToString & "|"
    Return temp
  End Function
  Public Sub breakString(data As String)
    Dim tempString() As String
    tempString = Split(data, "|")
    On Error Resume Next
    lineNumber = Val(tempString(0))
    layerName = tempString(1)
    textStyle = tempString(2)
    textHeight = Val(tempString(3))
  End Sub
End Class
