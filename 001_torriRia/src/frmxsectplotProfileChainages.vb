Public Class frmxsectplotProfileChainages
    ''' <summary>
    ''' Edits the profile sheet ranges of one road (start, end and datum per sheet). On OK the ranges
    ''' are snapped to the stations of the chainage list chainageGroupName and written to the road's
    ''' range file, which the caller reads back.
    ''' </summary>
    Public roadname As String
    Public vc As clsVCCopy
    Public chainageGroupName As String
    Public otherChList As RoadsDrainsCommunicator.clsChainageLists
    Private ranges As clsFrmProfilePlotChRanges1

    Private Sub frmxsectplotProfileChainages_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        lblChainageList.Text = "Chainage list: " & chainageGroupName
        flexRanges.Columns.Clear()
        flexRanges.Columns.Add("startCh", "Start chainage")
        flexRanges.Columns.Add("endCh", "End chainage")
        flexRanges.Columns.Add("datum", "Datum")
        ranges = New clsFrmProfilePlotChRanges1(roadname)
        ranges.writetoFlex(flexRanges)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ranges.readfromFlex(flexRanges)
        Dim path As String = pbFixed(pbFixed(zdat.filePaths.datafolder) & "roads\" & roadname) & chainageGroupName & ".chmanage"
        Dim chainageList As New clsChainageKeyList1(chainageGroupName, path, vc, roadname, Nothing, False)
        chainageList.otherChLists = otherChList
        chainageList.read()
        chainageList.createChainageList()
        ranges.matchToList(chainageList.returnChainages())
        ranges.writetofile()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
