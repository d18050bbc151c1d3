' Option Compare Text makes string comparisons here case-insensitive. Records how one plot item
' was edited: insertion point, offset, rotation, text alignment, edit and flip flags, a draw
' counter and a list of line offsets. makestring writes the scalar fields through appendItem, then
' the "\#@" marker, then x/y pairs of the line offsets. breakstring reads them back by splitting
' on that marker and on "|", so the field order in the two methods must match. checkprevious logs
' which values differ from another item.
Option Compare Text
Imports Teigha.DatabaseServices

Public Class clsPlotItemEdited
    Public insert As clsXYPoint
    Public delta As clsXYPoint
    Public rotateAngle As Double
    Public horizontalMode As TextHorizontalMode
    Public verticalMode As TextVerticalMode
    Public Property insertEdit As Integer
        Get
            Return _insertEdit
        End Get
        Set(ByVal value As Integer)
            _insertEdit = value
            If value = 1 Then
                Debug.Print("here")
            End If
        End Set
    End Property


    Private _insertEdit As Integer
    Public angleEdit As Integer
    Public textFlipped As Integer
    Public lineFlipped As Integer


    Public drawCounter As Integer
    Public layOutEditFlag As Integer
    Public lineDeltas As New List(Of clsXYPoint)

    ''' <summary>
    ''' angleEdit becomes 1 when the stored rotation is within 0.001 of the raw-data angle,
    ''' otherwise 0.
    ''' </summary>
    Public Sub checkRotation(ByVal angleSetByRawData As Double)
        If (Math.Abs(angleSetByRawData - rotateAngle) < 0.001) Then
            angleEdit = 1
        Else
            angleEdit = 0
        End If

    End Sub

    ''' <summary>
    ''' Only the y signs change; the x values and magnitudes are kept.
    ''' </summary>
    Public Sub setMinusSignLineDeltas()
        For Each deltaXY In lineDeltas
            With deltaXY
                .y = -Math.Abs(.y)
            End With
        Next
    End Sub
    Public Sub setPlusSignLineDeltas()
        For Each deltaXY In lineDeltas
            With deltaXY
                .y = Math.Abs(.y)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Shifts every delta from index 3 onward by the same amount so that insert.y + lineDeltas(3).y
    ''' equals newY. For example, insert.y 10, a delta y of 2 and newY 15 give an offset of 3, so
    ''' that delta becomes 5 and the later ones also rise by 3. At least four deltas are required.
    ''' </summary>
    Public Sub slotIn3rdDelta(ByVal newY As Double)
        Dim offsetY As Double = insert.y + lineDeltas(3).y
        Dim offsetDeltaY As Double = newY - offsetY
        For i = 3 To lineDeltas.Count - 1
            lineDeltas(i).y += offsetDeltaY

        Next

    End Sub


    Public Function makestring() As String
        Dim fileOutput As New System.Text.StringBuilder
        appendItem(fileOutput, Trim(myUtility.fPbFormat(insert.x, 15, 4)))
        appendItem(fileOutput, Trim(myUtility.fPbFormat(insert.y, 15, 4)))
        ' A missing delta is replaced by a new point, and that point stays on the object after
        ' writing.
        If delta Is Nothing Then
            delta = New clsXYPoint
        End If
        appendItem(fileOutput, Trim(myUtility.fPbFormat(delta.x, 15, 4)))
        appendItem(fileOutput, Trim(myUtility.fPbFormat(delta.y, 15, 4)))

        appendItem(fileOutput, Trim(myUtility.fPbFormat(rotateAngle, 15, 5)))
        appendItem(fileOutput, horizontalMode)
        appendItem(fileOutput, verticalMode)

        appendItem(fileOutput, insertEdit)
        appendItem(fileOutput, angleEdit)
        appendItem(fileOutput, textFlipped)
        appendItem(fileOutput, drawCounter)
        appendItem(fileOutput, lineFlipped)

        appendItem(fileOutput, "\#@")
        For Each linedelta In lineDeltas
            appendItem(fileOutput, Trim(myUtility.fPbFormat(linedelta.x, 15, 4)))
            appendItem(fileOutput, Trim(myUtility.fPbFormat(linedelta.y, 15, 4)))
        Next

        Return fileOutput.ToString
    End Function

    ''' <summary>
    ''' Val returns 0 for text that does not start with a number. If the scalar part has fewer than
    ''' twelve items, filling stops at the first missing index and the exception is swallowed, so
    ''' later fields keep their earlier values. Without the marker, parts(1) fails and lineDeltas
    ''' stays empty.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)

        Dim parts() As String
        Dim item() As String
        parts = Split(data, "\#@")
        item = Split(parts(0), "|")
        Try
            insert = New clsXYPoint
            delta = New clsXYPoint
            insert.x = Val(item(0))
            insert.y = Val(item(1))
            delta.x = Val(item(2))
            delta.y = Val(item(3))
            rotateAngle = Val(item(4))
            horizontalMode = Val(item(5))
            verticalMode = Val(item(6))

            insertEdit = Val(item(7))
            angleEdit = Val(item(8))

            textFlipped = Val(item(9))
            drawCounter = Val(item(10))
            lineFlipped = Val(item(11))

        Catch ex As Exception

        End Try
        Try
            lineDeltas = New List(Of clsXYPoint)
            item = Split(parts(1), "|")
            Dim xy As clsXYPoint
            ' Pairs are read from index 1 in steps of two, stopping before the last item, so the
            ' first item and the final item are skipped.
            For i = 1 To UBound(item) - 1 Step 2
                xy = New clsXYPoint
                xy.x = Val(item(i))
                xy.y = Val(item(i + 1))
                lineDeltas.Add(xy)
            Next
        Catch ex As Exception

        End Try

    End Sub

    Sub New()
        insert = New clsXYPoint
        delta = New clsXYPoint
    End Sub
    ''' <summary>
    ''' Adds a line for each field where the other item differs, showing that item's value. Doubles
    ''' are compared with a 0.0001 tolerance and the other fields exactly; line deltas are not
    ''' compared.
    ''' </summary>
    Public Sub checkprevious(ByVal data As clsPlotItemEdited, ByVal output As List(Of String))
        Dim formatString As String = "#######0.0000"
        Dim changed As Boolean = Math.Abs(data.insert.x - Me.insert.x) > 0.0001
        If changed Then
            output.Add("Insert X  " & Format(data.insert.x, formatString))
        End If
        changed = Math.Abs(data.insert.y - Me.insert.y) > 0.0001
        If changed Then
            output.Add("Insert Y  " & Format(data.insert.y, formatString))
        End If
        changed = Math.Abs(data.delta.x - Me.delta.x) > 0.0001
        If changed Then
            output.Add("Delta X  " & Format(data.delta.x, formatString))
        End If
        changed = Math.Abs(data.delta.y - Me.delta.y) > 0.0001
        If changed Then
            output.Add("Delta Y  " & Format(data.delta.y, formatString))
        End If

        changed = Math.Abs(data.rotateAngle - Me.rotateAngle) > 0.0001
        If changed Then
            output.Add("Rotate " & fRadToDecDeg(data.rotateAngle))
        End If

        changed = data.horizontalMode <> Me.horizontalMode
        If changed Then
            output.Add("hORIZ " & data.horizontalMode)
        End If

        changed = data.verticalMode <> Me.verticalMode
        If changed Then
            output.Add("vERT  " & data.verticalMode)
        End If

        changed = data.insertEdit <> Me.insertEdit
        If changed Then
            output.Add("Insert Edit  " & data.insertEdit)
        End If

        changed = data.angleEdit <> Me.angleEdit
        If changed Then
            output.Add("Angle Edit  " & data.angleEdit)
        End If

        changed = data.textFlipped <> Me.textFlipped
        If changed Then
            output.Add("Text Flip  " & data.textFlipped)
        End If

        changed = data.drawCounter <> Me.drawCounter
        If changed Then
            output.Add("DrawCounter  " & data.drawCounter)
        End If
        changed = data.lineFlipped <> Me.lineFlipped
        If changed Then
            output.Add("LineFlipped  " & data.lineFlipped)
        End If

    End Sub

End Class
