' Holds the point monitor options as strings and writes or reads them as one "|"-separated line
' tagged POINTMON, with sixteen values in fixed order.
Option Compare Text
''' <summary>
''' This is to contain the settings for the point monitor. Once in VGE these can be updatd through that command
'''  this simply allows global updating of them.
''' </summary>
Public Class clsPointMonitorSettings

    Public chkON As String = "0"
    Public chkToolTip As String = "0"
    Public chkTextDisplay As String = "0"
    Public cboPointMonItem1 As String = "None"
    Public cboPointMonItem2 As String = "None"
    Public cboPointMonItem3 As String = "None"
    Public cboPointMonItem4 As String = "None"
    Public cboExistSave As String = "Redo"
    Public cboDesignSave As String = "Redo"
    Public cboVGEUpdate As String = "Sections"
    Public chkDrawTablesAsLinesAndText As String
    Public chkUpdateAlignmentMessage As String = "0"
    Public txtSUSChainageSymbol As String
    Public cboUSPlusLocation As String
    Public cboUSFUUT As String = "1"
    Public cbofeeetconversions As String = "1"

    ''' <summary>
    ''' The field order here must match the indexes breakString reads. Fields with no initial value
    ''' are Nothing and write as empty slots, and the trailing "|" leaves an empty last element
    ''' after Split.
    ''' </summary>
    Public Function makeSTring() As String
        Dim astring As String = "POINTMON|" & chkON & "|" & chkToolTip & "|" & chkTextDisplay & "|"
        astring = astring & cboPointMonItem1 & "|" & cboPointMonItem2 & "|" & cboPointMonItem3 & "|" & cboPointMonItem4 & "|"
        astring = astring & cboExistSave & "|" & cboDesignSave & "|" & cboVGEUpdate & "|" & chkDrawTablesAsLinesAndText & "|"
        astring = astring & chkUpdateAlignmentMessage & "|"
        astring = astring & txtSUSChainageSymbol & "|"
        astring = astring & cboUSPlusLocation & "|"
        astring = astring & cboUSFUUT & "|"
        astring = astring & cbofeeetconversions & "|"
        Return astring
    End Function
    Public Sub breakString(ByVal data As String)
        Try
            ' Reads parts 1 to 16 by position. On a shorter line the out-of-range read is
            ' swallowed and the remaining fields keep their previous values, so a line with only
            ' twelve values leaves txtSUSChainageSymbol and the three fields after it unchanged.
            Dim parts() As String = Split(data, "|")
            chkON = parts(1)
            chkToolTip = parts(2)
            chkTextDisplay = parts(3)
            cboPointMonItem1 = parts(4)
            cboPointMonItem2 = parts(5)
            cboPointMonItem3 = parts(6)
            cboPointMonItem4 = parts(7)
            cboExistSave = parts(8)
            cboDesignSave = parts(9)
            cboVGEUpdate = parts(10)
            chkDrawTablesAsLinesAndText = parts(11)
            chkUpdateAlignmentMessage = parts(12)
            txtSUSChainageSymbol = parts(13)
            cboUSPlusLocation = parts(14)
            cboUSFUUT = parts(15)
            cbofeeetconversions = parts(16)
        Catch ex As Exception

        End Try
        ' Blank values are replaced by the starting defaults for these five settings only; the
        ' other fields may stay blank.
        If Trim(cboExistSave) = "" Then cboExistSave = "Redo"
        If Trim(cboDesignSave) = "" Then cboDesignSave = "Redo"
        If Trim(cboVGEUpdate) = "" Then cboVGEUpdate = "Sections"
        If Trim(cboUSFUUT) = "" Then cboUSFUUT = "1"
        If Trim(cbofeeetconversions) = "" Then cbofeeetconversions = "1"
    End Sub
End Class
