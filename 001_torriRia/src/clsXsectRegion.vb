Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsXsectRegion

   ''' <summary>
   ''' Point order matters: the points run along the top surface, then back along the bottom.
   ''' </summary>
   Private region() As OLType  'keep in this order
   Private isCut As Boolean


   Private Sub Class_Initialize_Renamed()
       'can store multiple regions in an array
        ReDim Me.region(0)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub


    ''' <summary>
    ''' Index 0 is unused. For example 3 top and 2 bottom points give region(1 to 5) = top1, top2,
    ''' top3, bottom2, bottom1.
    ''' </summary>
    Friend Sub passinsurfaces(ByRef dTop() As OLType, ByRef dBot() As OLType, ByRef topCounter As Integer, ByRef bottomCounter As Integer)
        '**** thedTop(1)     actually stores the TOPmost point of the depth
        '**** theBot(1)      actually stores the lowestmost point of the depth


        '***** take care here!!
        ReDim Me.region(topCounter + bottomCounter)
        Dim i As Integer
        Dim counter As Integer
        counter = 0
        For i = 1 To topCounter
            counter = counter + 1
            Me.region(counter) = dTop(i)
        Next
        For i = bottomCounter To 1 Step -1
            counter = counter + 1
            Me.region(counter) = dBot(i)
        Next
        ' Trims the array to the number of points stored.
        ReDim Preserve Me.region(counter)
    End Sub

    ''' <summary>
    ''' Replaces data with the stored region array, in which index 0 is unused.
    ''' </summary>
    Friend Sub returnData(ByRef data() As OLType)
        data = VB6.CopyArray(Me.region)
    End Sub

End Class
