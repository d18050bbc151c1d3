' Keeps one clsAutocadEntities cache per layout, keyed by the trimmed upper-case name. The
' constructor builds the caches from the .csdobj files in the DrawEntities folder, and
' returnENtities adds caches on demand. "_MODEL_" is the model-space key. A GUID name belongs to a
' viewport, and its file is deleted when no viewport matches. findCacheAndENtity reports which
' cache holds a given entity handle. Option Compare Text makes = and <> on strings
' case-insensitive here, but Dictionary keys stay case-sensitive, hence the UCase on every key.
Option Compare Text
Imports System.IO
Public Class clsEntitiesManager
    Public layouts As New Dictionary(Of String, clsAutocadEntities) 'This is the container that holds the entities
    Const modelName As String = "_MODEL_"

    Sub New()

        Dim drawpath As String = pbFixed(zdat.filePaths.datafolder) & "DrawEntities\"
        ' Creates the folder when absent so loadDirectory always has a folder to list.
        My.Computer.FileSystem.CreateDirectory(drawpath)
        Dim myfiles As List(Of String)
        myfiles = loadDirectory(pbFixed(zdat.filePaths.datafolder) & "DrawEntities\*.csdobj")
        If zdat.viewports Is Nothing Then zdat.viewports = New clsARDViewportManager
        ' A failure in assignLayoutToVP is swallowed so the caches still load.
        Try
            zdat.viewports.assignLayoutToVP()
        Catch ex As Exception

        End Try
        For Each fil In myfiles
            ' The name is the part before the first dot, e.g. "Layout1.csdobj" gives "Layout1".
            Dim tpart() As String = Split(fil, ".", -1, CompareMethod.Text)
            Dim dictionaryName As String = tpart(0)
            If layouts.ContainsKey(Trim(UCase(dictionaryName))) Then Continue For
            Dim fwall As New clsAutocadEntities
            fwall.dictionaryName = dictionaryName
            If isGUID(dictionaryName) Then
                'Only assuming Paperspace name
                Dim vp As clsARDViewport = zdat.viewports.findVpByGUID(dictionaryName)
                If vp Is Nothing Then
                    'Only delete when no VIewport for layoutname
                    My.Computer.FileSystem.DeleteFile(fwall.filename)
                    Continue For

                End If
                fwall.layOutName = vp.LayoutName10
                fwall.useCurrentPaperSpace = False
            ElseIf Trim(UCase(dictionaryName)) = modelName Then
                fwall.useCurrentPaperSpace = False
                fwall.layOutName = ""
            Else
                fwall.useCurrentPaperSpace = False
                fwall.layOutName = dictionaryName

            End If

            ' Load sequence: read, scan, check, then index buckets; returnENtities runs the same
            ' four steps in the same order.
            fwall.readEntitiesFromNod()
            fwall.scanForEntitiesDict()
            fwall.checkEntitiesAtStartUp()
            fwall.indexBucketsForEntities()
            ' Files whose dictionary names differ only in case or surrounding spaces share one key;
            ' only the first such file is loaded.
            layouts.Add(Trim(UCase(fwall.dictionaryName)), fwall)
        Next
        ' With no files loaded, this registers and reads an empty model-space cache so one always
        ' exists.
        If layouts.Count = 0 Then Me.returnENtities(modelName, "", False)

        'creates a blank entity in model space

    End Sub
    ''' <summary>
    ''' Search the cache of all the viewports and return the cache that contains the entitynumber
    ''' 
    ''' </summary>
    ''' <param name="intHandle"></param>
    ''' <returns></returns>

    Public Function findCacheAndENtity(intHandle As Long, editedlocation As String, entityString As String, longfixed As Boolean) As clsMyObjectModified
        ' For "_MODEL_" only the model cache from zdat.dictionaryData is checked. Otherwise every
        ' non-model cache is scanned in dictionary order and the first one holding the handle
        ' wins. Its layoutname is the current layout, not the cache key, which goes into csdVPID.
        ' Returns Nothing when no cache holds the handle.
        Dim res As New clsMyObjectModified
        If editedlocation = modelName Then
            Dim vpCache As clsAutocadEntities = zdat.dictionaryData.returnENtities(modelName, "", True)
            If vpCache.containsENtity(intHandle) = True Then
                res = New clsMyObjectModified
                res.hanldeId = intHandle
                res.Etype = entityString
                res.layoutname = modelName
                res.csdVPID = ""
                res.cache = vpCache

                Return res
            Else
                Return Nothing
            End If

        Else
            For Each vp In layouts
                If UCase(vp.Key) <> modelName Then
                    If vp.Value.containsENtity(intHandle) = True Then
                        res = New clsMyObjectModified
                        res.hanldeId = intHandle
                        res.Etype = entityString
                        res.layoutname = clsACW.returnCurrentLayoutName()
                        res.csdVPID = (vp.Key)
                        res.cache = vp.Value

                        Return res
                    End If
                End If
            Next

        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Return the dictionary of entities. The VP id is returned as a fallback just in case the layname did not exist in dictionary
    ''' </summary>
    ''' <param name="layoutname"></param>
    ''' <param name="csdVPIDNOTUSED"></param>
    ''' <returns></returns>
    Public Function returnENtities(layoutname As String, csdVPIDNOTUSED As String, skipRead As Boolean) As clsAutocadEntities

        ' A non-blank second argument takes the place of layoutname.
        If Trim(csdVPIDNOTUSED) <> "" Then
            layoutname = csdVPIDNOTUSED
        End If

        ' Normalised the same way as the constructor's keys, so both find the same entry.
        layoutname = Trim(UCase(layoutname))
        Dim autocadEntities As clsAutocadEntities
        If layouts.ContainsKey(layoutname) Then
            autocadEntities = layouts(layoutname)

        Else
            ' An unknown name gets a new empty cache registered under it, so this never returns
            ' Nothing.
            autocadEntities = New clsAutocadEntities
            autocadEntities.dictionaryName = layoutname
            layouts.Add(layoutname, autocadEntities)
        End If
        ' Model space keeps its useCurrentPaperSpace flag; every other cache is switched to the
        ' current paper space, and a non-GUID name is also stored as actualLayoutname.
        If layoutname = modelName Then

        ElseIf isGUID(layoutname) = True Then
            autocadEntities.useCurrentPaperSpace = True

        Else
            autocadEntities.useCurrentPaperSpace = True
            autocadEntities.actualLayoutname = layoutname

        End If
        ' skipRead is reset here, so whether a load happens depends only on bucketCount and
        ' alreadyScanned.
        skipRead = False
        If skipRead = True Then


        Else

            ' Loads at most once per cache: only while it has no buckets and is not yet marked
            ' scanned. Caches built in the constructor never set alreadyScanned, so one of them
            ' with zero buckets is read again on first request.
            If autocadEntities.bucketCount = 0 Then
                If autocadEntities.alreadyScanned = False Then
                    autocadEntities.readEntitiesFromNod()

                    autocadEntities.scanForEntitiesDict()
                    autocadEntities.checkEntitiesAtStartUp()
                    autocadEntities.indexBucketsForEntities()
                    autocadEntities.alreadyScanned = True
                End If

            End If


        End If

        Return autocadEntities

    End Function

End Class
