Option Compare Text

Imports System.Windows.Forms

Public Class clsPipeTable2

    ''' <summary>
    ''' Keys are UCase(className). Dictionary keys compare case-sensitively whatever Option Compare
    ''' says, which is why every lookup upper-cases its argument.
    ''' </summary>
    Public classes As Dictionary(Of String, clsPipeTable1)
    ''' <summary>
    ''' Set by read and by the local fallback in the constructor. The parameterless save writes
    ''' here.
    ''' </summary>
    Private fileName As String

    Public isglobal As Boolean

    ''' <summary>
    ''' Filled from 6000 records and cleared at the start of every read.
    ''' </summary>
    Public pipedataorder As List(Of clsPipeDataorder0)
    ''' <summary>
    ''' Gathers the main, inside and outside line types of every class, each passed once
    ''' (List.Contains is case-sensitive), and hands them to LoadLineTypesLIB.
    ''' </summary>
    Public Sub LoadLineTypes()
        Dim converterList As New List(Of String)

        For Each pair In classes
            Dim item = pair.Value
            If Not converterList.Contains(item.mainDraw.cboLineType) Then converterList.Add(item.mainDraw.cboLineType)
            If Not converterList.Contains(item.insideDraw.cboLineType) Then converterList.Add(item.insideDraw.cboLineType)
            If Not converterList.Contains(item.outsideDraw.cboLineType) Then converterList.Add(item.outsideDraw.cboLineType)
        Next


        modStandardRoutines.LoadLineTypesLIB(converterList)
    End Sub
    ''' <summary>
    ''' Gives the pipe the first class the dictionary enumerates and that class's firstPipe. It
    ''' resolves the actual pipe and header through drawingData.pipeTables, not this instance. With
    ''' no classes the pipe is left untouched.
    ''' </summary>
    Public Sub getAnyPipe(pipe As clsWaterNetworkPipe)
        For Each ppclass In classes
            pipe.pipeFamily = ppclass.Value.className
            pipe.pipeType = ppclass.Value.firstPipe

            pipe.actualPipe = drawingData.pipeTables.returnactualPipe(pipe.pipeFamily, pipe.pipeType)
            pipe.pipeClassHeader = drawingData.pipeTables.returnPipeClass(pipe.pipeFamily)
            Exit Sub
        Next

    End Sub

    Public Sub getAnyPipe(pipe As iPipe)
        For Each ppclass In classes
            pipe.pipeClass = ppclass.Value.className
            pipe.pipeNominalSize = ppclass.Value.firstPipe

            pipe.actualPipe = drawingData.pipeTables.returnactualPipe(pipe.pipeClass, pipe.pipeNominalSize)
            pipe.pipeClassHeader = drawingData.pipeTables.returnPipeClass(pipe.pipeClass)
            Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Unlike the other overloads, this one sets no class header.
    ''' </summary>
    Public Sub getAnyPipe(pipe As clsDrainPipes)
        For Each ppclass In classes
            pipe.pipeFamily = ppclass.Value.className
            pipe.pipeSize = ppclass.Value.firstPipe

            pipe.actualPipe = drawingData.pipeTables.returnactualPipe(pipe.pipeFamily, pipe.pipeSize)
            Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' Returns Nothing when there are no classes, because the loop never runs and the function ends
    ''' without a Return.
    ''' </summary>
    Public Function getfirstclass() As clsPipeTable1
        For Each pair In classes
            Return pair.Value
        Next
    End Function


    Public Function returnPipeClass(pipeclass As String) As clsPipeTable1
        pipeclass = Trim(UCase(pipeclass))
        If classes.ContainsKey(pipeclass) Then
            Return classes(pipeclass)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Both names are trimmed and upper-cased to match the keys read stored: (" pvc ", "100") looks
    ''' up "PVC" then "100". Nothing is returned when either the class or the size is missing.
    ''' </summary>
    Public Function returnactualPipe(pipeClass As String, pipeSize As String) As IPipeType
        pipeClass = Trim(UCase(pipeClass))
        pipeSize = Trim(UCase(pipeSize))
        Dim tclass As clsPipeTable1
        If classes.ContainsKey(pipeClass) Then
            tclass = classes(pipeClass)
        Else
            Return Nothing
        End If

        If tclass.pipelist.ContainsKey(pipeSize) Then
            Return tclass.pipelist(pipeSize)
        Else
            Return Nothing
        End If
    End Function



    ''' <summary>
    ''' Returns Nothing for an unknown class, otherwise whatever that class's firstPipe gives.
    ''' </summary>
    Public Function firstPipeInFamily(pclass As String) As IPipeType
        pclass = Trim(UCase(pclass))
        Dim tclass As clsPipeTable1
        If classes.ContainsKey(pclass) Then
            tclass = classes(pclass)
        Else
            Return Nothing
        End If
        Return tclass.firstPipe()
    End Function
    ''' <summary>
    ''' True only when the class exists and holds the size, both names normalised as in
    ''' returnactualPipe.
    ''' </summary>
    Public Function sizeinfamily(pclass As String, size As String) As Boolean
        pclass = Trim(UCase(pclass))
        size = Trim(UCase(size))
        Dim tclass As clsPipeTable1
        If classes.ContainsKey(pclass) Then
            tclass = classes(pclass)
        Else
            Return False
        End If
        If tclass.pipelist.ContainsKey(size) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Under Option Compare Text the "=" here ignores case, so "Storm" and "STORM" count as the
    ''' same group.
    ''' </summary>
    Public Function targetCount(targetGroup As String) As Integer
        Dim rval As Integer = 0
        For Each pclass In classes
            If pclass.Value.group = targetGroup Then rval += 1
        Next
        Return rval
    End Function
    ''' <summary>
    ''' A blank or all-space selectGroup lists every class. Otherwise only classes whose group
    ''' matches, ignoring case, are listed.
    ''' </summary>
    Public Sub fillcombo(cbo As ComboBox, selectGroup As String, addblank As Boolean)
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each pair In classes
            If Trim(selectGroup) = "" Then
                cbo.Items.Add(pair.Value.className)

            Else
                If pair.Value.group = selectGroup Then
                    cbo.Items.Add(pair.Value.className)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Despite its name, selectGroup is matched against className. The cell gets the nominal sizes
    ''' of the matching class in pipelist order.
    ''' </summary>
    Public Sub fillcomboByClassName(cbo As DataGridViewComboBoxCell, selectGroup As String, addblank As Boolean)
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each pair In classes
            If Trim(UCase(pair.Value.className)) = Trim(UCase(selectGroup)) Then
                For Each item In pair.Value.pipelist
                    cbo.Items.Add(item.Value.nominalDiameter2)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Classes whose name is blank are left out, unlike the fillcomboWithClasses overloads, which
    ''' list every name.
    ''' </summary>
    Public Function RETURNCLASSLIST() As List(Of String)
        Dim rvar As New List(Of String)
        For Each pair In classes
            If Trim(pair.Value.className) <> "" Then
                rvar.Add(pair.Value.className)
            End If
        Next
        Return rvar
    End Function
    Public Sub fillcomboByClassName(cbo As DataGridViewComboBoxColumn, selectGroup As String, addblank As Boolean)
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each pair In classes
            If Trim(UCase(pair.Value.className)) = Trim(UCase(selectGroup)) Then
                For Each item In pair.Value.pipelist
                    cbo.Items.Add(item.Value.nominalDiameter2)
                Next

            End If
        Next
    End Sub

    Public Sub fillcomboWithClasses(cbo As DataGridViewComboBoxColumn, addblank As Boolean)
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each pair In classes
            cbo.Items.Add(pair.Value.className)
        Next

    End Sub

    Public Sub fillcomboWithClasses(cbo As ComboBox, addblank As Boolean)
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each pair In classes
            cbo.Items.Add(pair.Value.className)
        Next

    End Sub

    Public Sub fillcomboByClassName(cbo As ComboBox, selectClass As String, addblank As Boolean)
        cbo.Items.Clear()
        If addblank Then cbo.Items.Add("")
        For Each pair In classes
            If Trim(UCase(pair.Value.className)) = Trim(UCase(selectClass)) Then
                For Each item In pair.Value.pipelist
                    cbo.Items.Add(item.Value.nominalDiameter2)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads pipeDrafting.oldDraft from the common or data folder. A local read that finds no
    ''' classes falls back to the common copy and writes it into the data folder, so later loads
    ''' find it locally.
    ''' </summary>
    Public Sub New(oldPipes As Double, thisIsGlobal As Boolean)
        isglobal = thisIsGlobal
        classes = New Dictionary(Of String, clsPipeTable1)
        pipedataorder = New List(Of clsPipeDataorder0)
        If Me.isglobal Then
            read(pbFixed(zdat.filePaths.commonFolder) & "pipeDrafting.oldDraft")
        Else
            read(pbFixed(zdat.filePaths.datafolder) & "pipeDrafting.oldDraft")
            If classes.Count = 0 Then
                read(pbFixed(zdat.filePaths.commonFolder) & "pipeDrafting.oldDraft")
                save(pbFixed(zdat.filePaths.datafolder) & "pipeDrafting.oldDraft")
            End If
        End If
        LoadLineTypes()

    End Sub

    ''' <summary>
    ''' read("") picks its file through getFileName from isglobal. For a local table with no
    ''' classes, isglobal is flipped only for the second read, so it takes the common file.
    ''' </summary>
    Public Sub New(thisISGlobal As Boolean)
        isglobal = thisISGlobal
        classes = New Dictionary(Of String, clsPipeTable1)
        pipedataorder = New List(Of clsPipeDataorder0)
        read("")
        If Not isglobal Then
            If classes.Count = 0 Then
                isglobal = True
                read("")
                isglobal = False
                ' read left fileName pointing at the common file. Resetting it to the local path
                ' makes save create the local copy instead of overwriting the common one.
                fileName = getFileName()
                save()
            End If
        End If
        LoadLineTypes()
    End Sub
    ''' <summary>
    ''' The extension follows the metric default. A metric global table resolves to the common
    ''' folder's PIPEDATA\pipetables.pipeTables.metres, and that folder is created if absent. The
    ''' local path sits in the pipes folder, and no folder is created for it.
    ''' </summary>
    Public Function getFileName() As String
        Dim extension As String
        If zdat.myDefaults.isMetric Then
            extension = ".metres"
        Else
            extension = ".imperial"
        End If


        Dim pathName As String

        If isglobal Then
            pathName = pbFixed(zdat.filePaths.commonFolder) & "PIPEDATA\"
            My.Computer.FileSystem.CreateDirectory(pathName)
            pathName += "pipetables.pipeTables" & extension
        Else
            pathName = (pbFixed(zdat.filePaths.pipesfolder) & "pipetables.pipeTables" & extension)
        End If
        Return pathName

    End Function
    ''' <summary>
    ''' An empty argument takes the path from getFileName, and either way fileName remembers it for
    ''' save. Previous contents are cleared first, so a failed read leaves an empty table.
    ''' </summary>
    Public Sub read(specifiedfile As String)
        If Trim(specifiedfile) <> "" Then
            fileName = specifiedfile
        Else
            fileName = getFileName()
        End If

        classes.Clear()
        pipedataorder.Clear()
        Dim newOrder As clsPipeDataorder0
        Dim lines() As String
        Dim item() As String
        Dim newClass As clsPipeTable1 = Nothing
        Dim newPipe As clsPipeTable0
        Dim dummylist As New List(Of clsDataStorage)
        ' A line that cannot be read is skipped silently and the rest of the file is still loaded. A missing file
        ' leaves classes empty, which the constructors use to fall back to the common copy.
        Try
            lines = System.IO.File.ReadAllLines(fileName)


            For Each data As String In lines
                If Trim(data) <> "" Then
                    Try
                    item = Split(data, "/*\")
                    Select Case CInt(Val(item(0)))

                        Case 6000
                            newOrder = New clsPipeDataorder0
                            pipedataorder.Add(newOrder)
                            newOrder.breakstring(item(1))

                        Case 6003
                            newClass = New clsPipeTable1

                            newClass.breakDefaultString(item(1))
                            ' A repeated class name throws here and that line is skipped.
                            classes.Add(UCase(newClass.className), newClass)

                        Case 6001
                            newPipe = New clsPipeTable0
                            ' Pipe and drawing records attach to the last class header read. One
                            ' that appears before any 6003 record throws and is skipped.
                            newPipe.parentClass = newClass
                            newPipe.breakString(item(1))
                            Dim rval = UCase(newPipe.nominalDiameter2)
                            ' If a size appears twice in one class, the first record is kept and
                            ' later ones are dropped.
                            If Not newClass.pipelist.ContainsKey(rval) Then
                                newClass.pipelist.Add(rval, newPipe)
                            End If


                        Case 6004

                            ' Drawing data applies to the most recent class header, like pipe
                            ' records.
                            newClass.breakdrawstring(item(1))

                    End Select
                    Catch
                    End Try
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes every class through its own save to fileName, replacing the whole file.
    ''' </summary>
    Public Sub save()
        Dim lines As New List(Of String)

        For Each pos In classes
            pos.Value.save(lines)
        Next
        System.IO.File.WriteAllLines(fileName, lines.ToArray)
    End Sub


    Public Sub save(specifiedFile As String)
        Dim lines As New List(Of String)

        For Each pos In classes
            pos.Value.save(lines)
        Next
        System.IO.File.WriteAllLines(specifiedFile, lines.ToArray)
    End Sub

    ''' <summary>
    ''' Only the first class whose trimmed name matches, ignoring case, is written. With no match an
    ''' empty file is still written.
    ''' </summary>
    Public Sub save(specifiedFile As String, specifiedClass As String)
        Dim lines As New List(Of String)
        specifiedClass = Trim(UCase(specifiedClass))
        For Each pos In classes
            If Trim(UCase(pos.Value.className)) = specifiedClass Then
                pos.Value.save(lines)
                Exit For
            End If

        Next
        System.IO.File.WriteAllLines(specifiedFile, lines.ToArray)
    End Sub

    ''' <summary>
    ''' Same matching as save with a class, but it writes that class's drafting lines.
    ''' </summary>
    Public Sub saveDrafting(specifiedFile As String, specifiedClass As String)
        Dim lines As New List(Of String)
        specifiedClass = Trim(UCase(specifiedClass))
        For Each pos In classes
            If Trim(UCase(pos.Value.className)) = specifiedClass Then
                pos.Value.saveDrafting(lines)
                Exit For
            End If

        Next
        System.IO.File.WriteAllLines(specifiedFile, lines.ToArray)
    End Sub

    ''' <summary>
    ''' The caller's list is replaced by a new one holding one entry per pipe, for every class, each
    ''' tagged with its class name.
    ''' </summary>
    Public Sub returnPipeLists(ByRef list As List(Of pipeHolder))
        list = New List(Of pipeHolder)
        For Each pp In classes
            For Each pipe In pp.Value.pipelist
                Dim newpp As New pipeHolder
                newpp.dClass = pp.Value.className
                newpp.pipe = pipe.Value
                list.Add(newpp)
            Next
        Next

    End Sub

End Class
