' Holds the values of a label-editing form as clsDataStorage entries kept in a fixed order in
' datalist. makestring joins every entry's text through appendItem. breakstring splits a
' "|"-separated string and assigns the pieces by position. userLabel builds the displayed label
' from prefix, base and suffix.
Option Compare Text
Imports torriRia.modEnums
Imports System.Text
Public Class clsepanetlabeledit

    Public edited As clsDataStorage

    Public txtsPrefix As clsDataStorage
    Public txtsBase As clsDataStorage
    Public txtsSuffix As clsDataStorage

    Public txtsSequence As clsDataStorage

    Public chkBaseRenumber As clsDataStorage
    Public chkseqRenumberIGNORE As clsDataStorage

    ''' <summary>
    ''' These two are not added to datalist, so makestring, breakstring and figureType never touch
    ''' them.
    ''' </summary>
    Public optTest1 As clsDataStorage
    Public optTest2 As clsDataStorage

    Public baseNumberUpdated As Boolean

    ''' <summary>
    ''' Order is edited, prefix, base, suffix, sequence, then the two checkboxes (indices 0 to 6).
    ''' breakstring depends on makestring producing this same order.
    ''' </summary>
    Public datalist As List(Of clsDataStorage)

    Public Sub New()
        datalist = New List(Of clsDataStorage)

        edited = New clsDataStorage
        edited.controlName = ""
        datalist.Add(edited)

        txtsPrefix = New clsDataStorage
        txtsPrefix.controlName = "txtsPrefix"
        datalist.Add(txtsPrefix)

        txtsBase = New clsDataStorage
        txtsBase.controlName = "txtsBase"
        datalist.Add(txtsBase)

        txtsSuffix = New clsDataStorage
        txtsSuffix.controlName = "txtsSuffix"
        datalist.Add(txtsSuffix)


        txtsSequence = New clsDataStorage
        txtsSequence.controlName = "txtsSequence"
        datalist.Add(txtsSequence)

        chkBaseRenumber = New clsDataStorage
        chkBaseRenumber.controlName = "chkBaseRenumber"
        datalist.Add(chkBaseRenumber)

        chkseqRenumberIGNORE = New clsDataStorage
        ' The control name differs from the field name; figureType and any form matching go by
        ' controlName.
        chkseqRenumberIGNORE.controlName = "chkseqRenumber"
        datalist.Add(chkseqRenumberIGNORE)

    End Sub

    Public Function makestring() As String
        Dim result As StringBuilder = New StringBuilder
        For Each item In datalist
            appendItem(result, item.text)
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Blank input leaves every entry unchanged. Missing trailing pieces keep their old text and
    ''' extra pieces are ignored. For "a|b", edited becomes "a" and the prefix becomes "b".
    ''' </summary>
    Sub breakstring(ByVal data As String)

        If Trim(data) = "" Then Exit Sub
        Dim bits = Split(data, "|")
        For myc = 0 To datalist.Count - 1
            If myc <= UBound(bits) Then
                datalist(myc).text = bits(myc)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Normalises each control name to trimmed upper case and sets its type from the first three
    ''' letters. The edited entry's empty name matches no prefix, so its type is left unchanged.
    ''' </summary>
    Sub figureType()
        For Each item In datalist
            item.controlName = Trim(UCase(item.controlName))
            If UCase(Mid(item.controlName, 1, 3)) = "CHK" Then item.controltype = controltype.check
            If UCase(Mid(item.controlName, 1, 3)) = "OPT" Then item.controltype = controltype.radio
            If UCase(Mid(item.controlName, 1, 3)) = "TXT" Then item.controltype = controltype.textbox
            If UCase(Mid(item.controlName, 1, 3)) = "CBO" Then item.controltype = controltype.combo
        Next

    End Sub

    ''' <summary>
    ''' With prefix "P", base "12" and suffix "A", the label is "P12A".
    ''' </summary>
    Function userLabel() As String
        Return txtsPrefix.text & txtsBase.text & txtsSuffix.text
    End Function
End Class
