' Holds drain-checking settings (widths, batter and bench sizes, start and end extensions, a leg
' limit and a match point) and keeps them as a one-line record in DrainCheck.txt in the data
' folder. makeARDString builds the record and breakString parses it by position. writeToFile and
' readFromFile wrap those two around the file. When the file is absent, readFromFile parses a
' built-in record instead, so the fields are always set.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class clsComplexBatDrainChecking
    Implements IFormReader
    Public txtDWidth As Double, txtDMaximumExtraWidth As Double, txtDBatterHeight As Double, txtDBatterWidth As Double, txtDBenchHeight As Double,
        txtDBenchWidth As Double, txtDStartPointExtension As Double, txtDEndPointExtension As Double, txtIMaximumLegs As Integer,
        cboMatchPoint As String

    ''' <summary>
    ''' Field 0 is the "DrainChecking" tag, fields 1 to 8 are the sizes, 9 is the leg count and 10
    ''' is the match point, with a trailing separator. The "########.000" mask prints no leading
    ''' zero, so 0.1 becomes ".100" and 0 becomes ".000".
    ''' </summary>
    Public Function makeARDString() As String Implements IFormReader.makeARDString
        makeARDString = "DrainChecking" & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDWidth), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDMaximumExtraWidth), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDBatterHeight), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDBatterWidth), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDBenchHeight), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDBenchWidth), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDStartPointExtension), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(VB6.Format(Val(txtDEndPointExtension), "########.000")) & zdat.cSep
        makeARDString = makeARDString & Trim(Str(txtIMaximumLegs)) & zdat.cSep
        makeARDString = makeARDString & Trim(cboMatchPoint) & zdat.cSep
    End Function
    Sub breakString(ByVal param As String) Implements IFormReader.breakString
        Dim s() As String = Split(param, zdat.cSep)
        ' In a short record each missing index raises and is skipped, so those settings keep their
        ' previous values.
        On Error Resume Next
        txtDWidth = Val(s(1))
        txtDMaximumExtraWidth = Val(s(2))
        txtDBatterHeight = Val(s(3))
        txtDBatterWidth = Val(s(4))
        txtDBenchHeight = Val(s(5))
        txtDBenchWidth = Val(s(6))
        txtDStartPointExtension = Val(s(7))
        txtDEndPointExtension = Val(s(8))
        txtIMaximumLegs = Val(s(9))
        cboMatchPoint = Trim(s(10))

    End Sub
    Public Function readCheckBox(ByRef chkBox As System.Windows.Forms.CheckBox) As String
        If chkBox.Checked = True Then
            readCheckBox = "1"
        Else
            readCheckBox = "0"
        End If

    End Function
    ''' <summary>
    ''' Only "1" checks the box; any other value clears it.
    ''' </summary>
    Public Sub setCheckBox(ByRef chkBox As CheckBox, ByRef value As String)
        If value = "1" Then
            chkBox.Checked = True
        Else
            chkBox.Checked = False
        End If

    End Sub

    Public Sub writeToFile()
        Dim lD As New List(Of String)
        ' The name is appended directly, so datafolder must already end with a separator.
        ' WriteAllLines replaces any existing file.
        Dim f As String = zdat.filePaths.datafolder & "DrainCheck.txt"
        Dim v As String = makeARDString()
        printLine1(lD, v)
        System.IO.File.WriteAllLines(f, lD.ToArray)

    End Sub

    Public Sub readFromFile()
        Dim ff As clsMyFileRead
        Dim f As String = zdat.filePaths.datafolder & "DrainCheck.txt"
        Dim v As String

        If PBFileExists(f) Then
            ff = New clsMyFileRead(f)
            v = ff.lineInput
        Else
            ' Matches makeARDString's layout: width 3, extra width 1, batter height 4 and width 1,
            ' bench height .1 and width 1, both extensions 0, six legs and match point FPO.
            v = "DrainChecking,3.000,1.000,4.000,1.000,.100,1.000,.000,.000,6,FPO"
        End If

        breakString(v)

    End Sub

    Public Sub readFromForm(ByRef aForm As Form) Implements IFormReader.readFromForm
        'none
    End Sub

    Public Sub writeToForm(ByRef aform As Form) Implements IFormReader.writeToForm
        'none
    End Sub
End Class
