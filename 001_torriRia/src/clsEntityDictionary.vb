' Stores and reads per-drawing data as Xrecords of text values inside named sub-dictionaries of
' the active drawing's Named Objects Dictionary. Each method gets the active document, locks it,
' does its work in one transaction that is committed at the end, and passes errors to
' debugPrintException. Looking up a sub-dictionary that is missing creates it, so even the reading
' methods can add an empty dictionary to the drawing. addKeyDataItemList and returnAllKeyData
' share a three-value record layout (data, sourceID, sourceName). addDrawingData and
' returnAllDrawingData share a one-value layout in which "|" in keys is stored as "~".
' listNODEntries and deleteDictionary remove top-level entries.
Option Compare Text

Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices

Public Class clsEntityDictionary

    ''' <summary>
    ''' Writes one Xrecord per item under dictionaryName, keyed by the item's key. A key that
    ''' already exists has its record overwritten, and a new key gets a new record. Duplicate keys
    ''' in dataList leave only the last item's values.
    ''' </summary>
    Public Sub addKeyDataItemList(ByVal dictionaryName As String, ByVal dataList As List(Of clsKeyAndData))

        ' Returns before locking the document, so an empty list never creates the sub-dictionary.
        If dataList.Count = 0 Then
            Exit Sub
        End If

        Dim myKey As String
        Dim xRecord As Xrecord

        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Exit Sub
        End If

        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = myDoc.TransactionManager.StartTransaction()
                ' The dictionary is opened for write even though it may only be read, because the
                ' fallback below may have to add the sub-dictionary to it.
                Dim NOD = CType(ta.GetObject(myDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                Dim gmDict As DBDictionary
                Try
                    ' GetAt fails when the name is absent. The catch then creates the
                    ' sub-dictionary, registers it under that name and hands it to the transaction
                    ' so the commit saves it.
                    gmDict = CType(ta.GetObject(NOD.GetAt(dictionaryName), OpenMode.ForRead), DBDictionary)
                Catch ex As Exception
                    gmDict = New DBDictionary
                    NOD.SetAt(dictionaryName, gmDict)
                    ta.AddNewlyCreatedDBObject(gmDict, True)
                End Try
                For Each kd As clsKeyAndData In dataList
                    myKey = kd.key
                    Try
                        ' The three values are stored in the order data, sourceID, sourceName.
                        ' returnAllKeyData maps them back by the same positions.
                        xRecord = ta.GetObject(gmDict.GetAt(myKey), OpenMode.ForWrite)
                        'RESBUF holding multiple values
                        xRecord.Data = (New ResultBuffer(New TypedValue(DxfCode.Text, kd.data),
                                                         New TypedValue(DxfCode.Text, kd.sourceID),
                                                         New TypedValue(DxfCode.Text, kd.sourceName)))
                    Catch ex As Exception
                        xRecord = New Xrecord
                        'RESBUF holding multiple values
                        xRecord.Data = (New ResultBuffer(New TypedValue(DxfCode.Text, kd.data),
                                                         New TypedValue(DxfCode.Text, kd.sourceID),
                                                         New TypedValue(DxfCode.Text, kd.sourceName)))
                        ' gmDict was opened for read, so it is raised to write before a new entry
                        ' is added.
                        gmDict.UpgradeOpen()
                        gmDict.SetAt(myKey, xRecord)
                        ta.AddNewlyCreatedDBObject(xRecord, True)
                    End Try
                Next

                ' Nothing is saved unless this commit is reached. An exception earlier in the loop
                ' ends the Using block without a commit, so none of the items are written.
                ta.Commit()

            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            myDocLock.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Collects the top-level key names of the Named Objects Dictionary and offers them in
    ''' frmDeleteNOD. If the dialog returns OK, it removes each chosen name in a second lock and
    ''' transaction.
    ''' </summary>
    Public Sub listNODEntries()
        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Exit Sub
        End If
        Dim nodList As New List(Of String)
        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = pDb.TransactionManager.StartTransaction()
                Dim NOD = CType(ta.GetObject(pDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                ' Only the keys directly in the Named Objects Dictionary are listed, not the
                ' entries of nested dictionaries.
                For Each entry As DBDictionaryEntry In NOD
                    Dim keyName As String = entry.Key.ToString
                    nodList.Add(keyName)
                Next
                ta.Commit()
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            ' The first lock is released before the modal dialog is shown. The deletion below
            ' takes its own lock and transaction.
            myDocLock.Dispose()
        End Try
        Dim Form1 As New frmDeleteNOD
        Form1.fullList = nodList
        If Application.ShowModalDialog(Form1) = System.Windows.Forms.DialogResult.OK Then
            If Form1.deleteList.Count > 0 Then
                Try
                    Using myDoc.LockDocument
                        Dim pDb As Database = HostApplicationServices.WorkingDatabase
                        Using ta As Transaction = myDoc.TransactionManager.StartTransaction()
                            Dim NOD = CType(ta.GetObject(myDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                            For Each s1 As String In Form1.deleteList
                                ' Each removal has its own handler, so a name that cannot be
                                ' removed is skipped and the rest are still removed in the same
                                ' commit.
                                Try
                                    NOD.Remove(s1)
                                Catch ex As Exception
                                    '...could not delete a name
                                End Try
                            Next
                            ta.Commit()
                        End Using
                    End Using
                Catch ex As System.Exception
                    debugPrintException(ex)
                Finally
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores each object's makeString text as a one-value Xrecord under dictionaryName. Existing
    ''' keys are overwritten in place.
    ''' </summary>
    Public Sub addDrawingData(ByVal dictionaryName As String, ByVal objects As List(Of clsAutocadARDApplication))
        Dim myKey As String
        Dim myValue As String
        Dim xRecord As Xrecord

        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Exit Sub
        End If

        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = myDoc.TransactionManager.StartTransaction()
                Dim NOD = CType(ta.GetObject(myDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                Dim gmDict As DBDictionary
                Try
                    gmDict = CType(ta.GetObject(NOD.GetAt(dictionaryName), OpenMode.ForRead), DBDictionary)
                Catch ex As Exception
                    gmDict = New DBDictionary
                    NOD.SetAt(dictionaryName, gmDict)
                    ta.AddNewlyCreatedDBObject(gmDict, True)
                End Try
                For Each ld As clsAutocadARDApplication In objects
                    myValue = ld.makeString
                    ' The key comes from createdictionaryKey with every "|" turned into "~". For
                    ' example, "A|B" is stored as "A~B". returnAllDrawingData turns "~" back into
                    ' "|".
                    myKey = Replace(ld.dictionaryDataAndKey.createdictionaryKey, "|", "~")
                    '...the next code SHOULD handle the situation where "myKey" is a duplicate
                    Try
                        xRecord = ta.GetObject(gmDict.GetAt(myKey), OpenMode.ForWrite)
                        ' Only one text value is stored. returnAllDrawingData reads just the first
                        ' value of each record.
                        xRecord.Data = (New ResultBuffer(New TypedValue(DxfCode.Text, myValue)))
                    Catch ex As Exception
                        xRecord = New Xrecord
                        xRecord.Data = (New ResultBuffer(New TypedValue(DxfCode.Text, myValue)))
                        gmDict.UpgradeOpen()
                        gmDict.SetAt(myKey, xRecord)
                        ta.AddNewlyCreatedDBObject(xRecord, True)
                    End Try
                Next

                ta.Commit()

            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            myDocLock.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Removes the named sub-dictionary from the Named Objects Dictionary and erases it, in one
    ''' transaction.
    ''' </summary>
    Public Function deleteDictionary(ByVal dictionaryName As String)

        Dim myKey As String
        Dim myValue As String
        Dim xRecord As Xrecord
        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Exit Function
        End If
        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = pDb.TransactionManager.StartTransaction()
                Dim NOD = CType(ta.GetObject(pDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                Dim gmDict As DBDictionary
                ' A missing sub-dictionary is created first, so the remove step always has an
                ' object to act on. For an absent name, the dictionary is created and removed in
                ' the same transaction, and the drawing ends up without that name as before.
                Try
                    gmDict = CType(ta.GetObject(NOD.GetAt(dictionaryName), OpenMode.ForRead), DBDictionary)
                Catch ex As Exception
                    gmDict = New DBDictionary
                    NOD.SetAt(dictionaryName, gmDict)
                    ta.AddNewlyCreatedDBObject(gmDict, True)
                End Try
                Try
                    ' The entry is taken out of the Named Objects Dictionary by its ObjectId, then
                    ' the dictionary object itself is erased.
                    NOD.Remove(gmDict.ObjectId)
                    Dim myObj As DBObject = ta.GetObject(gmDict.ObjectId, OpenMode.ForWrite)
                    myObj.Erase()
                Catch
                    '...just do nothing, as it probably didn't exist
                End Try
                ta.Commit()
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            myDocLock.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the first typed value of one record as a string. It returns "" when there is no
    ''' active document, when the record cannot be read, or when the record has no data. A missing
    ''' sub-dictionary is created as in the other methods.
    ''' </summary>
    Public Function returnDataNOTUSED(ByVal dictionaryName As String)
        'note:  IF we have trouble with the "group" up and deleting itself, we might be able to have it delete only one of it's objects,
        'most any one of them, then if that object finds the group is empty, it deletes the group..?
        'see:  http://www.theswamp.org/index.php?topic=17168.0

        Dim myValue As String = ""
        Dim result As String = ""
        Dim myData As ResultBuffer
        Dim myKey As String
        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Return ""
        End If
        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = pDb.TransactionManager.StartTransaction()
                Dim NOD = CType(ta.GetObject(pDb.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                Dim gmDict As DBDictionary
                Try
                    gmDict = CType(ta.GetObject(NOD.GetAt(dictionaryName), OpenMode.ForRead), DBDictionary)
                Catch ex As Exception
                    gmDict = New DBDictionary
                    NOD.SetAt(dictionaryName, gmDict)
                    ta.AddNewlyCreatedDBObject(gmDict, True)
                End Try
                Dim xRecord As Xrecord
                Try
                    xRecord = ta.GetObject(gmDict.GetAt(myKey), OpenMode.ForRead)
                    myData = xRecord.Data
                    If myData Is Nothing Then
                        myValue = ""
                    Else
                        For Each TV As TypedValue In myData
                            myValue = TV.Value.ToString
                            Exit For
                        Next
                    End If
                Catch
                    myValue = ""
                End Try
                ta.Commit()
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            myDocLock.Dispose()
        End Try
        If Trim(myValue) <> "" Then
            result = myValue
        End If
        Return myValue
    End Function

    ''' <summary>
    ''' Appends one clsKeyAndData to dataList for each readable record under dictionaryName. The
    ''' list is not cleared first, so entries from earlier calls remain.
    ''' </summary>
    Public Sub returnAllKeyData(ByVal dictionaryName As String, ByVal dataList As List(Of clsKeyAndData))
        Dim myValue As String = ""
        Dim myData As ResultBuffer
        Dim myKey As String
        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Exit Sub
        End If
        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = myDoc.TransactionManager.StartTransaction()
                Dim NOD = CType(ta.GetObject(myDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                Dim gmDict As DBDictionary
                Dim xRecord As Xrecord
                Try
                    gmDict = CType(ta.GetObject(NOD.GetAt(dictionaryName), OpenMode.ForRead), DBDictionary)
                Catch ex As Exception
                    gmDict = New DBDictionary
                    NOD.SetAt(dictionaryName, gmDict)
                    ta.AddNewlyCreatedDBObject(gmDict, True)
                End Try
                Dim valueList As List(Of String)
                For Each entry As DBDictionaryEntry In gmDict
                    ' A fresh list for each entry makes a record that fails to read, or that has
                    ' no data, end up with zero values. That entry is then left out instead of
                    ' repeating the previous record's values.
                    valueList = New List(Of String)
                    Try
                        myKey = entry.Key
                        ' The cast fails for any entry that is not an Xrecord. The catch swallows
                        ' the failure and the entry is skipped.
                        xRecord = CType(ta.GetObject(gmDict.GetAt(myKey), OpenMode.ForRead), Xrecord)
                        myData = xRecord.Data
                        If myData Is Nothing Then
                            valueList = New List(Of String)
                        Else
                            valueList = New List(Of String)
                            For Each TV As TypedValue In myData
                                valueList.Add(TV.Value.ToString)
                            Next
                        End If
                    Catch ex As Exception
                        myValue = ""
                    End Try
                    If valueList.Count > 0 Then
                        Dim newKeyData As New clsKeyAndData
                        newKeyData.key = myKey
                        ' Values map by position. A record holding "5" and "abc" gives data "5"
                        ' and sourceID "abc", and sourceName keeps the default that clsKeyAndData
                        ' gives it.
                        If valueList.Count >= 1 Then newKeyData.data = valueList(0)
                        If valueList.Count >= 2 Then newKeyData.sourceID = valueList(1)
                        If valueList.Count >= 3 Then newKeyData.sourceName = valueList(2)
                        dataList.Add(newKeyData)
                    End If
                Next
                ta.Commit()
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            myDocLock.Dispose()
        End Try
        If Trim(myValue) <> "" Then
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds one clsAutocadARDApplication for each record with a non-blank first value, keyed by
    ''' the record's key with "~" turned back into "|". Each rebuilt object goes into myBucket. The
    ''' values read are also written to a text file in the temp directory and shown.
    ''' </summary>
    Public Sub returnAllDrawingData(ByVal dictionaryName As String, ByVal myBucket As Dictionary(Of String, clsAutocadARDApplication))
        Dim myValue As String = ""
        Dim myData As ResultBuffer
        Dim myKey As String
        Dim myDoc As Document
        Dim myDocLock As DocumentLock = Nothing
        myDoc = Application.DocumentManager.MdiActiveDocument
        If (myDoc Is Nothing) Then
            Exit Sub
        End If
        Dim al As clsAutocadARDApplication
        Dim myOldADA As clsAutocadARDApplication
        Dim sl As New List(Of String)
        sl.Add(dictionaryName)
        ' sl starts with two header lines, and values are added while its count is at most limit.
        ' With limit 200, counts 2 through 200 each add one value, so at most 199 values are
        ' written, for 201 lines in all.
        Dim limited As Boolean = True
        Dim limit As Integer = 200
        sl.Add("limit on the number of lines=" & limit)
        Try
            myDocLock = myDoc.LockDocument()
            Dim pDb As Database = HostApplicationServices.WorkingDatabase
            Using ta As Transaction = myDoc.TransactionManager.StartTransaction()
                Dim NOD = CType(ta.GetObject(myDoc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite, False), DBDictionary)
                Dim gmDict As DBDictionary
                Dim xRecord As Xrecord
                Try
                    gmDict = CType(ta.GetObject(NOD.GetAt(dictionaryName), OpenMode.ForRead), DBDictionary)
                Catch ex As Exception
                    gmDict = New DBDictionary
                    NOD.SetAt(dictionaryName, gmDict)
                    ta.AddNewlyCreatedDBObject(gmDict, True)
                End Try

                Dim dd As clsDictionaryDraw
                For Each entry As DBDictionaryEntry In gmDict
                    Try
                        myKey = entry.Key
                        xRecord = CType(ta.GetObject(gmDict.GetAt(myKey), OpenMode.ForRead), Xrecord)
                        ' Undoes the "~" substitution made in addDrawingData, so the bucket key
                        ' and clsDictionaryDraw receive the key in its "|" form.
                        myKey = Replace(myKey, "~", "|")
                        dd = New clsDictionaryDraw(myKey)
                        If dd Is Nothing Then
                            myValue = ""
                        Else
                            myData = xRecord.Data
                            If myData Is Nothing Then
                                myValue = ""
                            Else
                                ' Only the first typed value is used, which matches the single
                                ' value written by addDrawingData.
                                For Each TV As TypedValue In myData
                                    myValue = TV.Value.ToString
                                    Exit For
                                Next
                            End If
                        End If
                    Catch ex As Exception
                        myValue = ""
                    End Try

                    If Trim(myValue) <> "" Then
                        If limited Then
                            If sl.Count <= limit Then
                                sl.Add(myValue)
                            End If
                        End If
                        ' A bucket entry already held under the same key is replaced, so entries
                        ' the caller put in earlier survive only for keys that are not found in
                        ' the drawing.
                        If myBucket.ContainsKey(myKey) Then
                            myOldADA = myBucket(myKey)
                            myBucket.Remove(myKey)
                        End If
                        al = New clsAutocadARDApplication
                        ' The new object is placed in the bucket before breakString fills it. An
                        ' exception from breakString is outside the inner handler: it reaches the
                        ' outer handler, which ends the loop and skips the commit.
                        myBucket.Add(myKey, al)
                        al.dictionaryDataAndKey = dd
                        al.breakString(myValue)
                    End If
                Next
                ta.Commit()
            End Using
        Catch ex As System.Exception
            debugPrintException(ex)
        Finally
            myDocLock.Dispose()
        End Try
        If Trim(myValue) <> "" Then
        End If
        ' The report is written only when at least one value follows the two header lines. It is
        ' written after the lock is released, and it is written even when an exception stopped the
        ' loop partway through.
        If limited Then
            If sl.Count >= 3 Then
                Dim tempFile As String = pbFixed(zdat.filePaths.tempDirectory) & "dictionaryrecords.txt"
                System.IO.File.WriteAllLines(tempFile, sl.ToArray)
                displayFile(tempFile)
            End If
        End If

    End Sub

End Class
