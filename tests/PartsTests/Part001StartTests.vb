Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports torriRia
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports CadApp = Bricscad.ApplicationServices.Application

' Part 001 started as the host starts it (torriRiaStart.Initialize, with the settings that ship in
' 001_torriRia/data), and a job run through its command: typed answers for the prompts, and a dialog
' driver acting on the dialog once it is shown.
Public Class Part001StartTests
    Implements IClassFixture(Of Part001FormsTests.LibraryStarted)

    <Fact>
    Public Sub DecisionRow_AddsTheDialogsRowToTheFirstTableAndSavesIt()
        Dim table As clsDecisionTable0 = zdat.decisionTableCollection.firstItem
        Dim before As Integer = table.cutTable.Count
        DecisionRow("RDWidthSlope", Sub(f)
                                        f.Controls.Find("txtDWidth", True)(0).Text = "3.5"
                                        f.Controls.Find("txtdSlope", True)(0).Text = "4"
                                        f.Controls.Find("txtSCode", True)(0).Text = "EDGE"
                                        CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                    End Sub)
        Assert.Equal(before + 1, table.cutTable.Count)
        Dim row As String = table.cutTable.Last().makeString
        Assert.StartsWith("RDWidthSlope||EDGE|4|", row)
        Assert.Contains(row, File.ReadAllLines(zdat.decisionTableCollection.defaultFileName))
    End Sub

    <Fact>
    Public Sub DecisionRow_AnUndoToRowReadsBackAsItWasSaved()
        DecisionRow("RDUnDoTo", Sub(f)
                                    f.Controls.Find("txtSComment", True)(0).Text = "Back to kerb"
                                    f.Controls.Find("txtIDeletePoints", True)(0).Text = "2"
                                    CType(f.Controls.Find("optDeleteToLastMarker", True)(0), RadioButton).Checked = True
                                    CType(f.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                                End Sub)
        Dim row As String = zdat.decisionTableCollection.firstItem.cutTable.Last().makeString
        Assert.StartsWith("RDUnDoTo|", row)
        ' The tables as the next start reads them: the row's fields in their places.
        Assert.Equal(row, New clsDecisionTables().firstItem.cutTable.Last().makeString)
    End Sub

    ' CSDDECISIONROW with the row type typed, the cut side, and the driver acting on its dialog.
    Private Shared Sub DecisionRow(rowType As String, driver As Action(Of Form))
        Editor.InputReader = New StringReader(rowType & vbLf & "Cut" & vbLf)
        CadApp.DialogDriver = driver
        Try
            Call New torriRiaCommands().decisionRow()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub RoadProfile_PlotsTheShippedRoadsBandsIntoTheDrawing()
        ' Model space starts empty, so what the other jobs drew there doesn't count.
        Dim db As Database = CadApp.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            For Each id As ObjectId In CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId)().ToList()
                tr.GetObject(id, OpenMode.ForWrite).Erase()
            Next
            tr.Commit()
        End Using
        Editor.InputReader = New StringReader("R1" & vbLf)
        CadApp.DialogDriver = Sub(f) f.Close()
        Try
            Call New torriRiaCommands().roadProfile()
        Finally
            CadApp.DialogDriver = Nothing
        End Try
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            Dim drawn = ms.Cast(Of ObjectId)().Select(Function(id) tr.GetObject(id, OpenMode.ForRead)).ToList()
            ' The design profile rises 2 m from chainage 0 to its curve's start at 40: 10 at 1:200.
            Dim line As Polyline = drawn.OfType(Of Polyline)().Single()
            Assert.Equal(10, line.GetPoint2dAt(1).Y - line.GetPoint2dAt(0).Y, 6)
            Assert.Contains("Profile Data", drawn.OfType(Of DBText)().Select(Function(t) t.TextString))
        End Using
    End Sub

    <Fact>
    Public Sub ConditionalDelete_ReadsBackTheConditionsItWrites()
        Dim written As New AJEBvarConditionalDelete With {.condition1 = BELVETECDesignDataEnums.BELVETECDeleteCondition.fillLessThan,
            .andOr = BELVETECDesignDataEnums.BELVETECAndOr._Or, .condition2 = BELVETECDesignDataEnums.BELVETECDeleteCondition.cutGreaterThan}
        written.prepare()
        Dim read As New AJEBvarConditionalDelete(written.dataString, 0)
        Assert.Equal({written.condition1, written.condition2}, {read.condition1, read.condition2})
        Assert.Equal(written.andOr, read.andOr)
    End Sub

    <Fact>
    Public Sub Start_KeepsTheUsersEditOfAProgramSetting()
        Dim setting As String = pbFixed(zdat.filePaths.commonFolder) & "StandardProfile-M.profileplt"
        ' Read as it is written (opened as for writing): under MONO_IOMAP a write goes to the
        ' upper-cased twin of the settings folder where there is one (README).
        Dim read As Func(Of String) = Function()
                                          Using r As New StreamReader(New FileStream(setting, FileMode.OpenOrCreate, FileAccess.Read))
                                              Return r.ReadToEnd()
                                          End Using
                                      End Function
        Dim saved As String = read()
        File.WriteAllText(setting, saved & "edited" & vbCrLf)
        Try
            Call New torriRiaStart().Initialize()
            Assert.Equal(saved & "edited" & vbCrLf, read())
        Finally
            File.WriteAllText(setting, saved)
        End Try
    End Sub

End Class
