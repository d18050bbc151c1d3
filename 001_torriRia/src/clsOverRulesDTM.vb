' Keeps marker points and overrule records for Teigha/BricsCAD drawing overrules as pipe-delimited
' text. ORclsDTM is one named point that turns into a "DTM|x|y|name" line and back, and draws a
' short line at its position. ORclsDTMCollection keys these points by upper-cased name and writes
' all of them to ORDTMColl.txt in a per-drawing data folder after each add or delete. It reads
' that file back when it is constructed. The clsOverRules* classes implement ORIOverRuleXData:
' each parses and rebuilds one record whose first field is a tag. Each also derives object, bucket
' and partial keys from that record's fields.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports System.Text
Public Class ORclsDTM
    ''' <summary>
    ''' Numbers are written with InvariantCulture, so the decimal point is always "." whatever the
    ''' machine locale, and Val in breakString reads that form back.
    ''' </summary>
    Public x As Double
    Public y As Double
    Public name As String
    Public Function makeString() As String
        ' A point (12.5, 3) named "A1" becomes "DTM|12.5|3|A1". A name that contains "|" would add
        ' a field, and breakString would then keep only its first part.
        Return "DTM|" & x.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & y.ToString(System.Globalization.CultureInfo.InvariantCulture) & "|" & name

    End Function
    Public Sub breakString(ByVal data As String)
        ' bits(0) holds the "DTM" tag and is not checked. A line with fewer than four fields
        ' raises IndexOutOfRangeException here, because this method has no error trap.
        Dim bits As String() = Split(data, "|", , vbText)
        ' Val stops at the first character it cannot read as a number and gives 0 for an empty
        ' field.
        x = Val(bits(1))
        y = Val(bits(2))
        name = bits(3)
    End Sub
    ''' <summary>
    ''' Draws a horizontal segment from (x, y) to (x + 10, y) at Z 0, using the host Mline's normal.
    ''' It does not read the Mline's own geometry.
    ''' </summary>
    Public Sub draw(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal mybr As Mline)

        Dim p1 As Point3d = New Point3d(x, y, 0)
        Dim p2 As Point3d = New Point3d(x + 10, y, 0)
        Dim mycoll As Point3dCollection = New Point3dCollection()
        mycoll.Add(p1)
        mycoll.Add(p2)
        wd.Geometry.Polyline(mycoll, mybr.Normal, New IntPtr(4321))


    End Sub

End Class

Public Class ORclsDTMCollection
    Dim projectName As String
    Dim pathName As String
    Dim [extension] As String
    Dim drawingName As String
    Private mBaseDirectory As String
    Private mtempDirectory As String
    Private mdataFolder As String
    ''' <summary>
    ''' Keys are always name.ToUpper, so lookups ignore case, while each stored ORclsDTM keeps the
    ''' name as it was given.
    ''' </summary>
    Dim dtmColl As Dictionary(Of String, ORclsDTM)
    Public Sub add(ByVal name As String, x As Double, y As Double)
        ' Removing first lets add replace an existing entry; calling Dictionary.Add with a key
        ' already present would raise.
        If dtmColl.ContainsKey(name.ToUpper) = True Then
            dtmColl.Remove(name.ToUpper)
        End If
        Dim myDTM As New ORclsDTM
        myDTM.name = name
        myDTM.x = x
        myDTM.y = y
        dtmColl.Add(name.ToUpper, myDTM)
        ' Every add rewrites the whole file, so n adds cost n full saves.
        save()
    End Sub
    Public Sub save()

        Dim myOut As New List(Of String)
        ' Writes one line per entry in dictionary enumeration order, which is not sorted by name.
        For Each foo As KeyValuePair(Of String, ORclsDTM) In dtmColl
            Dim dtm As ORclsDTM = foo.Value
            myOut.Add(dtm.makeString)
        Next
        Dim dtmlines As String = pbFixed(mdataFolder) & "ORDTMColl.txt"
        ' WriteAllLines overwrites the file, so entries deleted from the dictionary disappear from
        ' disk too.
        System.IO.File.WriteAllLines(dtmlines, myOut.ToArray)
    End Sub
    ''' <summary>
    ''' Adds file entries to whatever the dictionary already holds; it does not clear it first.
    ''' </summary>
    Public Sub read()

        Dim fileName As String = pbFixed(mdataFolder) & "ORDTMColl.txt"
        ' Any exception is swallowed, whether from a missing file, a short line or a duplicate
        ' upper-cased name. Lines already loaded stay, and reading stops at the failing line.
        Try
            Dim mylines As String() = System.IO.File.ReadAllLines(fileName)
            For Each line As String In mylines
                Dim dtm As New ORclsDTM
                dtm.breakString(line)
                Dim nm As String = dtm.name
                dtmColl.Add(nm.ToUpper, dtm)
            Next
        Catch ex As Exception

        End Try

    End Sub
    Public Function nameExists(ByVal name As String) As Boolean
        If dtmColl.ContainsKey(name.ToUpper) = True Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Saves only when something was actually removed, so deleting an unknown name leaves the file
    ''' untouched.
    ''' </summary>
    Public Sub delete(ByVal name As String)
        If dtmColl.ContainsKey(name.ToUpper) = True Then
            dtmColl.Remove(name.ToUpper)
            save()
        End If
    End Sub
    ''' <summary>
    ''' TVname is matched without regard to case. An unknown name draws nothing and raises nothing.
    ''' </summary>
    Public Sub draw(ByVal wd As Teigha.GraphicsInterface.WorldDraw, ByVal br As Mline, ByVal TVname As String)
        If nameExists(TVname) = True Then
            Dim dtm As ORclsDTM = dtmColl.Item(TVname.ToUpper)
            dtm.draw(wd, br)

        End If
    End Sub
    Public Sub New()
        ' The dictionary exists before the early exit, so add, delete and draw work even when no
        ' folders or file are set up.
        dtmColl = New Dictionary(Of String, ORclsDTM)
        ' Until the drawing has been saved, no folder paths are worked out and nothing is read.
        If zdat.drawingHasBeenSaved = False Then Exit Sub
        makeFolders()
        read()

    End Sub
    Public Sub makeFolders()
        ' Paths come from the active document's name, so the folders follow whichever drawing is
        ' active when the collection is built.
        Dim doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument()
        projectName = doc.Name
        breakFileName(projectName, pathName, drawingName, [extension])
        ' When this check fails, every folder field stays unset.
        If clsACW.datafoldersmade() = False Then Exit Sub

        mBaseDirectory = pbFixed(pathName) & drawingName & "-Data"
        ' The method continues only when the base folder already exists. Otherwise mBaseDirectory
        ' is set but mtempDirectory and mdataFolder stay unset.
        If My.Computer.FileSystem.DirectoryExists(mBaseDirectory) = False Then Exit Sub

        Try
            ' MkDir raises if the folder is already there; the empty Catch lets the steps below
            ' still run.
            MkDir(mBaseDirectory)
        Catch ex As Exception
        End Try

        mtempDirectory = pbFixed(mBaseDirectory) & "temp\"
        Try
            MkDir(mtempDirectory)
        Catch ex As Exception
        End Try
        ' mdataFolder ends up as "<path><drawing>-Data\AdvRoads-10\", and save and read build
        ' ORDTMColl.txt inside it.
        mdataFolder = pbFixed(mBaseDirectory) & "AdvRoads-10\"
        Try
            MkDir(mdataFolder)
        Catch ex As Exception
        End Try


    End Sub
End Class

Public Class ORClsOverRulesDTMRoadDrain

End Class
''' <summary>
''' Record layout is "ID|SURFACE|x|y". The ID's first four characters are what the draw overrule
''' matches on.
''' </summary>
Public Class clsOverRulesDTM
    Implements ORIOverRuleXData

    Public DTMItemID As String
    Public surfaceName As String
    Public x As Double
    Public y As Double
    Public Sub New()

    End Sub
    Public Sub breakString(ByVal data As String) Implements ORIOverRuleXData.breakString
        Dim bits As String() = Split(data, "|", , vbText)
        ' On Error Resume Next makes missing trailing fields keep their current values. For
        ' example, "T001|GROUND" sets the ID and surface and leaves x and y at 0.
        On Error Resume Next
        DTMItemID = bits(0)
        surfaceName = bits(1)
        x = Val(bits(2))
        y = Val(bits(3))

    End Sub
    ''' <summary>
    ''' Precondition: surfaceName must not be Nothing, because calling ToUpper on it raises. The
    ''' surface is written upper-cased, so a parse-then-rebuild round trip can change its case.
    ''' </summary>
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(DTMItemID)
        sb.Append("|")
        sb.Append(surfaceName.ToUpper)
        sb.Append("|")
        sb.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Gives ID and upper-cased surface, for example "T001|GROUND". x and y are left out, so moving
    ''' the point does not change the key.
    ''' </summary>
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(DTMItemID)
        sb.Append("|")
        sb.Append(surfaceName.ToUpper)

        Return sb.ToString
    End Function

    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        Return DTMItemID
    End Function

    Public Sub print() Implements ORIOverRuleXData.print

    End Sub

    ''' <summary>
    ''' Gives just the ID followed by a trailing "|", for example "T001|".
    ''' </summary>
    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(DTMItemID)
        sb.Append("|")


        Return sb.ToString
    End Function
End Class
''' <summary>
''' Record layout is "ID|ROADNAME|chainage|x|y"; parsing and key building follow the same pattern as
''' clsOverRulesDTM.
''' </summary>
Public Class clsOverRulesRoads
    Implements ORIOverRuleXData
    Public roadItemID As String
    Public roadName As String
    Public chainage As Double
    Public x As Double
    Public y As Double
    Public Sub New()
    End Sub
    Public Sub breakString(ByVal data As String) Implements ORIOverRuleXData.breakString
        Dim bits As String() = Split(data, "|", , vbText)
        On Error Resume Next
        roadItemID = bits(0)
        roadName = bits(1)
        chainage = Val(bits(2))
        x = Val(bits(3))
        y = Val(bits(4))

    End Sub
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(roadItemID)
        sb.Append("|")
        sb.Append(roadName.ToUpper)
        sb.Append("|")
        sb.Append(chainage.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Return sb.ToString
    End Function
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(roadItemID)
        sb.Append("|")
        sb.Append(roadName.ToUpper)

        Return sb.ToString
    End Function

    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        ' Buckets by chainage with four decimals, for example 12.5 gives "12.5000".
        Return Format(chainage, "########0.0000")
    End Function

    Public Sub print() Implements ORIOverRuleXData.print

    End Sub

    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(roadItemID)
        sb.Append("|")


        Return sb.ToString
    End Function
End Class
Public Class clsOverRulesDrawStrings

    Implements ORIOverRuleXData

    Public stringID As String
    ''' <summary>
    ''' Val returns a Double, so assigning it to these Integer fields converts it implicitly.
    ''' </summary>
    Public roadNumber As Integer
    Public stringNumber As Integer
    Public x As Double
    Public y As Double
    Public Sub New()

    End Sub
    Public Sub breakString(ByVal data As String) Implements ORIOverRuleXData.breakString
        Dim bits As String() = Split(data, "|", , vbText)
        On Error Resume Next
        stringID = bits(0)
        roadNumber = Val(bits(1))
        stringNumber = Val(bits(2))
        x = Val(bits(3))
        y = Val(bits(4))

    End Sub
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        sb.Append(stringNumber.ToString)
        sb.Append("|")
        sb.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Return sb.ToString
    End Function
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        sb.Append(stringNumber.ToString)

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Buckets by road and string number, for example road 3 and string 7 give "3|7".
    ''' </summary>
    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        Return roadNumber.ToString & "|" & stringNumber.ToString
    End Function

    Public Sub print() Implements ORIOverRuleXData.print

    End Sub

    ''' <summary>
    ''' Gives ID, road number and a trailing "|", for example "ID|3|". The string number is left
    ''' out, so one prefix covers all strings of a road.
    ''' </summary>
    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")


        Return sb.ToString
    End Function
End Class

Public Class clsOverRulesRoadModel

    Implements ORIOverRuleXData

    ''' <summary>
    ''' Starts with the road-model tag, so a new object already carries the tag that the draw
    ''' overrule dispatches on.
    ''' </summary>
    Public stringID As String = garsaTor.roadModelOR
    Public roadNumber As Integer
    Public modelName As String
    Public x As Double
    Public y As Double
    Public Sub New()

    End Sub
    Public Sub breakString(ByVal data As String) Implements ORIOverRuleXData.breakString
        Dim bits As String() = Split(data, "|", , vbText)
        On Error Resume Next
        stringID = bits(0)
        roadNumber = Val(bits(1))
        modelName = bits(2)
        x = Val(bits(3))
        y = Val(bits(4))

    End Sub
    ''' <summary>
    ''' Precondition: modelName must be set before makeString, objectKey or bucketKey, because
    ''' calling ToString on Nothing raises.
    ''' </summary>
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        sb.Append(modelName.ToString)
        sb.Append("|")
        sb.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Return sb.ToString
    End Function
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        sb.Append(modelName.ToString)

        Return sb.ToString
    End Function

    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        Return roadNumber.ToString & "|" & modelName.ToString
    End Function

    Public Sub print() Implements ORIOverRuleXData.print

    End Sub

    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")


        Return sb.ToString
    End Function
End Class

Public Class clsOverRulesRoadTramTracks

    Implements ORIOverRuleXData

    ''' <summary>
    ''' Starts with the tram-track tag. This record has no per-string or per-model field, so it keys
    ''' on road number alone.
    ''' </summary>
    Public stringID As String = garsaTor.roadTramTracks
    Public roadNumber As Integer
    Public x As Double
    Public y As Double
    Public Sub New()

    End Sub
    Public Sub breakString(ByVal data As String) Implements ORIOverRuleXData.breakString
        Dim bits As String() = Split(data, "|", , vbText)
        On Error Resume Next
        stringID = bits(0)
        roadNumber = Val(bits(1))
        x = Val(bits(2))
        y = Val(bits(3))

    End Sub
    Public Function makeString() As String Implements ORIOverRuleXData.makeString
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        sb.Append(x.ToString(System.Globalization.CultureInfo.InvariantCulture))
        sb.Append("|")
        sb.Append(y.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Ends with "|", which makes it identical to partialKey for this class.
    ''' </summary>
    Public Function objectKey() As String Implements ORIOverRuleXData.objectKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        Return sb.ToString
    End Function

    Public Function bucketKey() As String Implements ORIOverRuleXData.bucketKey
        Return roadNumber.ToString
    End Function

    Public Sub print() Implements ORIOverRuleXData.print

    End Sub

    Public Function partialKey() As String Implements ORIOverRuleXData.partialKey
        Dim sb As StringBuilder = New StringBuilder
        sb.Append(stringID)
        sb.Append("|")
        sb.Append(roadNumber.ToString)
        sb.Append("|")
        Return sb.ToString
    End Function
End Class
