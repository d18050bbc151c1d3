' Stores one alignment's label scale settings as a single "|"-split line in Scaling.Scale, inside
' a roads\ folder named after the alignment under the data folder. returnScale picks the factor
' according to cboScaleOption. ScDraw1 uses the drawing's current annotation scale, ScDrawFirst2
' uses the scale stored at creation, and ScDrawUser3 uses cboScale. The constructor sets ScDraw1
' as the default.
Option Compare Text
Public Class clsLabelsCanoScale
    Public cboScaleOption As String

    Public cboScale As String

    Public chkAppend As String

    Public drawingscaleatcreation As Double

    Public canoscalename As String

    Public plotCounter As Integer

    Public copyOfSettingNo As Integer

    Public ViewportSettingName As String


    Function makeString() As String
        Dim sb As New System.Text.StringBuilder

        appendItem(sb, cboScaleOption)
        appendItem(sb, cboScale)
        appendItem(sb, chkAppend)
        appendItem(sb, drawingscaleatcreation)
        appendItem(sb, plotCounter)
        appendItem(sb, copyOfSettingNo)
        appendItem(sb, ViewportSettingName)
        appendItem(sb, canoscalename)

        Return sb.ToString
    End Function

    Sub breakstring(ByVal data As String)


        ' A blank string leaves every field unchanged. A string with fewer than eight fields
        ' throws here.
        If Trim(data) = "" Then Exit Sub
        Dim mystring() As String = Strings.Split(data, "|")
        cboScaleOption = Trim(mystring(0))
        cboScale = Trim(mystring(1))
        chkAppend = Trim(mystring(2))
        drawingscaleatcreation = Val(mystring(3))
        plotCounter = Val(mystring(4))
        copyOfSettingNo = Val(mystring(5))

        ViewportSettingName = Trim(mystring(6))
        canoscalename = Trim(mystring(7))

    End Sub

    Function returnScale() As Double

        Select Case cboScaleOption
            Case "ScDraw1"
                Dim scale As Teigha.DatabaseServices.AnnotationScale
                scale = Bricscad.ApplicationServices.Application.
                    DocumentManager.MdiActiveDocument.Database.Cannoscale

                ' Returns the reciprocal of the annotation scale; for example, a scale of 0.01
                ' gives 100.
                Return 1 / scale.Scale

            Case "ScDrawFirst2"
                Return drawingscaleatcreation

            Case "ScDrawUser3"
                If zdat.myDefaults.mUnits = "Imperial" Then
                    Return workoutscale(cboScale)
                Else
                    ' For metric units the value is divided by 1000, so a cboScale of "500" gives
                    ' 0.5.
                    Return Val(cboScale) / 1000
                End If


            ' An unknown option gives 0.
            Case Else
                Return 0
        End Select

    End Function
    Sub New()

        cboScaleOption = "ScDraw1"

    End Sub

    Public Sub readFromDisk(ByVal alignmentName As String)

        ' If the file is missing, the current values stay. Only the first line of the file is
        ' used.
        If PBFileExists(getFileName(alignmentName)) = False Then Exit Sub
        Dim contents As String() = System.IO.File.ReadAllLines(getFileName(alignmentName))
        breakstring(contents(0))

    End Sub

    Public Sub writetodisk(ByVal alignmentname As String)
        Dim mylist As New List(Of String)
        mylist.Add(makeString)
        System.IO.File.WriteAllLines(getFileName(alignmentname), mylist)

    End Sub


    Public Function getFileName(ByVal alignmentname As String) As String

        Dim nfolder As String

        nfolder = pbFixed(zdat.filePaths.datafolder) & "roads\" & alignmentname
        nfolder = pbFixed(nfolder)
        ' The folder is created on every call, including reads.
        My.Computer.FileSystem.CreateDirectory(nfolder)
        Return nfolder & "Scaling.Scale"

    End Function

End Class
