Public Class clsXsectGlobals1
    Public maxrows As Integer
    Public titleblockName As String
    Public titleblockNo As Integer  'cboTitleBlock
    ''' <summary>
    ''' External titleblock width in mm. This is not the same as used by blocks where the insertion point is set to the internal datum point (ie the bottom left mm).
    ''' </summary>
    Public titleblockWidth As Double
    Public titleblockheight As Double
    Public yofffsetFromTitleBlock As Double
    Public highYFromTitleBlock As Double
    Public xoffsetfromtitleblock As Double
    Public highxfromtitleblock As Double
    Public userscaleX As String
    Public userScaleY As String
    Public scalex As Double
    Public scaley As Double
    Public maxTextWidth As Double
    Public topBottomFramelevelDraw As Double
    Public headingsSetting As clsfrmxsectplotHeadings9
    Public xfallAdjustment As clsfrmxsectplotXFallAdjustment12
    Public comboDecimalsDist As String
    Public comboDecimalsXFall As String
    Public LabelSpecData() As LabelSpecTYPE
    Public highLineNo As Integer ' number of the highest ground line used by all columns....can be 1,2,3 or 4
    Public lastsectionnumber As Integer
    Public lastsectionchainage As Double
    '   globals for formattingss
    Public formatData As clsfrmxsectplotFormat24Data
    Public topsettings As clsfrmxsectplottopband31Data
    Public dataHolder As clsDataHolderForPlotting
    Public plotType As modEnums.plotEngineType

    ' globals for profiles
    Public cboChainageList As String

    ''' <summary>
    ''' Resets the counters before a new run of sections. -1.0E+30 sits below any real chainage, so
    ''' the stored chainage cannot be mistaken for chainage zero.
    ''' </summary>
    Public Sub zeroChainageCounters()
        lastsectionnumber = 0
        lastsectionchainage = -1.0E+30
    End Sub
End Class
