''' <summary>
''' Keeps running totals of stripping, pavement, cut and fill volumes. addValues adds each argument
''' to its total; arguments are passed ByRef but not changed. returnValues copies the four totals
''' out through its ByRef parameters. printOutValues appends a heading, a blank line, one line per
''' total and a closing blank line to the given list. Each total is divided by
''' zdat.myDefaults.defaultDub(1, 27) before formatting, so the stored totals stay unscaled.
''' </summary>
Public Class clsTotalVolumes
    Private Strippingvolume, paveMentVolume As Double
    Private cutVol, fillVol As Double

    Private Sub Class_Initialize_Renamed()
        'initialize class
        Strippingvolume = 0
        paveMentVolume = 0
        cutVol = 0
        fillVol = 0
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub addValues(ByRef strip As Double, ByRef pavement As Double, ByRef cut As Double, ByRef fill As Double)
        Strippingvolume = Strippingvolume + strip
        paveMentVolume = paveMentVolume + pavement
        cutVol = cutVol + cut
        fillVol = fillVol + fill
    End Sub

    Public Sub returnValues(ByRef strip As Double, ByRef pavement As Double, ByRef cut As Double, ByRef fill As Double)
        strip = Strippingvolume
        pavement = paveMentVolume
        cut = cutVol
        fill = fillVol
    End Sub

    Public Sub printOutValues(ByRef fnum As List(Of String))
        Dim bit As String
        Dim aa As Integer
        aa = 7300
        bit = GETTEXT(aa, "Total Volumes, over all roads")
        printLine1(fnum, bit)
        printLine1(fnum, " ")
        printLine1(fnum, "Total stripping    " & myUtility.fPbFormat(Me.Strippingvolume / zdat.myDefaults.defaultDub(1, 27), 10, 3))
        printLine1(fnum, "Total pavement     " & myUtility.fPbFormat(Me.paveMentVolume / zdat.myDefaults.defaultDub(1, 27), 10, 3))
        printLine1(fnum, "Total cut          " & myUtility.fPbFormat(Me.cutVol / zdat.myDefaults.defaultDub(1, 27), 10, 3))
        printLine1(fnum, "Total fill         " & myUtility.fPbFormat(Me.fillVol / zdat.myDefaults.defaultDub(1, 27), 10, 3))
        printLine1(fnum, " ")

    End Sub

End Class
