Option Compare Text

Public Class clsHDData
    Public poly As New List(Of String)
    Public IPList As New List(Of clsHDIP1)

    ''' <summary>
    ''' Keys count every pair, 1-based and zero-padded to five digits, but only pairs whose p4 is
    ''' set are kept, so keys can skip: if pair 2 lacks p4 they run 00001, 00003. Entries go to a
    ''' new clsEntityDictionary under HDTEXT and, as key, two spaces and data, to temphd.txt, which
    ''' is then shown.
    ''' </summary>
    Public Sub savetodict()
        Dim HDIP1List As New List(Of clsHDIPpAIRS), kadList As List(Of clsKeyAndData)
        Dim a As Integer, kad As clsKeyAndData, A2 As List(Of String), ed As clsEntityDictionary
        With Me
            For Each aitem As clsHDIP1 In .IPList
                aitem.addToPairList(HDIP1List)
            Next

            kadList = New List(Of clsKeyAndData)
            A2 = New List(Of String)
            For Each b In HDIP1List
                a = a + 1
                If b.p4 IsNot Nothing Then
                    kad = New clsKeyAndData
                    kad.key = Format(a, "00000")
                    kad.sourceID = "HD"
                    kad.sourceName = "HD"
                    Dim hdm As Object = b.makestring
                    kad.data = CStr(hdm)
                    kadList.Add(kad)
                    A2.Add(kad.key & "  " & kad.data)
                End If
            Next

            ed = New clsEntityDictionary

            ed.addKeyDataItemList("HDTEXT", kadList)

            System.IO.File.WriteAllLines(pbFixed(zdat.filePaths.tempDirectory) & "temphd.txt", A2.ToArray)
            displayFile(pbFixed(zdat.filePaths.tempDirectory) & "temphd.txt")
        End With
    End Sub

    ''' <summary>
    ''' Scans every point with myUtility.distance. The strict &lt; keeps the first of equally near
    ''' points, and with no points the result stays Nothing.
    ''' </summary>
    Public Function findnearest(ByVal x As Double, ByVal y As Double) As clsHDIP0
        Dim minD As Double = 1.0E+30, d As Double = 0.0, result As clsHDIP0
        With Me
            For Each hdI1 In .IPList
                For Each hdI0 In hdI1.IPS
                    d = myUtility.distance(x, y, hdI0.x.Value, hdI0.y.Value)
                    If d < minD Then
                        minD = d
                        result = hdI0
                    End If
                Next
            Next
        End With

        Return result
    End Function

    Public Sub New()
        MyBase.New()
        ' Construction loads the default file at once, giving empty lists when it is missing.
        read("")
    End Sub
    Public Sub save(ByVal specfilename As String)
        ' A blank name means the default file, and WriteAllLines replaces its content.
        If Trim(specfilename) = "" Then specfilename = filename()

        Dim output As New List(Of String)
        savepoly(output)

        With Me
            For Each item As clsHDIP1 In .IPList
                item.save(output)
            Next
        End With

        System.IO.File.WriteAllLines(specfilename, output.ToArray())
    End Sub

    Private Sub savepoly(ByVal output As List(Of String))
        Dim tmp As String
        With Me
            For Each item In .poly
                tmp = Trim(item)
                ' Whitespace-only entries are dropped, but kept entries are written untrimmed.
                If tmp <> "" Then
                    output.Add("1" & "/*\" & item)
                End If
            Next
        End With
    End Sub
    Public Sub read(ByVal specfilename As String)
        Dim a() As String, b() As String
        Dim idata0 As clsHDIP0
        Dim idata1 As clsHDIP1


        If Trim(specfilename) = "" Then specfilename = filename()

        With Me
            ' Clearing first makes a read replace the lists rather than add to them.
            .poly.Clear()
            .IPList.Clear()

            If PBFileExists(specfilename) = True Then
                a = System.IO.File.ReadAllLines(specfilename)

                For Each item In a
                    If Trim(item) <> "" Then
                        b = Split(item, "/*\")
                        ' Val of the text before the separator picks the record kind, and numbers
                        ' matching no FileItems case are skipped.
                        Select Case CType(Val(b(0)), FileItems)
                            Case FileItems.item1
                                .poly.Add(b(1))
                            Case FileItems.item2
                                idata1 = New clsHDIP1
                                idata1.polyID = b(1)
                                .IPList.Add(idata1)
                            Case FileItems.item3
                                idata0 = New clsHDIP0
                                idata0.breakString(b(1))
                                ' A point joins the group made by the nearest group record above
                                ' it.
                                idata1.IPS.Add(idata0)
                        End Select
                    End If
                Next
            End If
        End With

    End Sub

    Public Function filename() As String
        Return pbFixed(zdat.filePaths.datafolder) & "HDTest.hdtest"
    End Function

End Class
