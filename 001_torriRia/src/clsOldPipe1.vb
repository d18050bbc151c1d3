''' <summary>
''' Keeps the list of existing pipes and links each one up. addPitstOpIPES gives every pipe
''' baseData, finds its two pits by number, copies its chainages onto them as runningChainage, and
''' picks libPipe from baseData.OLDPIPES by the upper-cased class and ID key. addIndex maps
''' internalPipeNumber to pipe, and Dictionary.Add throws on a repeated number.
''' </summary>
Public Class clsOldPipe1
    Public pipes As List(Of clsOldPipe0)
    Public pipeDict As Dictionary(Of Integer, clsOldPipe0)
    Public baseData As clsOLDDrainage
    Public Sub New()

        pipes = New List(Of clsOldPipe0)
    End Sub

    Public Sub addPitstOpIPES()
        For Each zp As clsOldPipe0 In pipes

            zp.baseData = Me.baseData

            baseData.oldPit.findPitByNumber(zp.dsPitNo, zp.dsPit)
            If Not zp.dsPit Is Nothing Then zp.dsPit.runningChainage = zp.DSchainage

            baseData.oldPit.findPitByNumber(zp.usPitNo, zp.usPit)
            If Not zp.usPit Is Nothing Then zp.usPit.runningChainage = zp.uSchainage

            Dim ss As String = zp.pipeClass & " " & zp.pipeID
            ss = UCase(ss)
            zp.libPipe = baseData.OLDPIPES(ss)

        Next


    End Sub
    Public Sub addIndex()
        pipeDict = New Dictionary(Of Integer, clsOldPipe0)
        For Each zp As clsOldPipe0 In pipes
            pipeDict.Add(zp.internalPipeNumber, zp)
        Next

    End Sub


End Class
