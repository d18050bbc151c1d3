' Keeps one kerb and pavement definition: two labels, kerb depth, subbase extension, three slopes,
' up to four layer depths, kerb and layer materials, a subgrade rule and the side settings.
' breakString parses a comma-separated "KERB" record by fixed positions and keeps the raw text in
' paramString, and makeARDString writes the fields back in the same order. Layer depths sit in
' depths(1..4) with index 0 unused; they are filled by breakString or addDepths and handed out
' through returnDepths and returnJustDepths.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Public Class clsAddKerb
    ''' <summary>
    ''' Filled by addLineEntry for positions 1 to 3 only; index 0 stays unused.
    ''' </summary>
    Dim awidth(3) As Double
    Dim slope(3) As Double
    Dim depth(3) As Double
    Dim label(3) As String
    Public kerbDepth As Double
    Public SubbaseExtension As Double
    Public KerbBottomSlope As Double
    Public KerbSubbaseslope As Double
    Public KerbExtensionslope As Double
    ''' <summary>
    ''' Starts with a single element from the constructor, so until breakString or addDepths runs,
    ''' makeARDString writes no depth fields at all.
    ''' </summary>
    Dim depths() As Double
    Public firstLabel As String
    Public secondLabel As String
    Public material1 As String
    Public material2 As String
    Public material3 As String
    Public material4 As String
    Public kerbMaterial As String
    Public subGradeRule As String
    Public whichSideToProcess As String
    Public side As String
    Public paramString As String
    Private Sub Class_Initialize_Renamed()
        ReDim depths(0)
    End Sub
    ''' <summary>
    ''' The first entry is always a single space, followed by the non-blank materials in order. For
    ''' example, "BASE", "", "SUB", "" gives {" ", "BASE", "SUB"}.
    ''' </summary>
    Public Sub returnmaterials(ByRef data() As String)
        Dim matString As New System.Collections.Generic.List(Of String)
        matString.Add(" ")
        If Trim(material1) <> "" Then matString.Add(material1)
        If Trim(material2) <> "" Then matString.Add(material2)
        If Trim(material3) <> "" Then matString.Add(material3)
        If Trim(material4) <> "" Then matString.Add(material4)

        data = matString.ToArray
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Part 0, the "KERB" tag, is skipped. Errors are ignored, so fields missing from a short
    ''' record keep their old values. depths is resized to five slots before the depth fields are
    ''' read, so any missing depths become 0 rather than keeping old values.
    ''' </summary>
    Public Sub breakString(ByRef tStr As String)
        paramString = tStr
        On Error Resume Next
        Dim s() As String
        s = Split(tStr, ",")
        firstLabel = Trim(s(1))
        secondLabel = Trim(s(2))
        kerbDepth = Val(s(3))
        SubbaseExtension = Val(s(4))
        KerbBottomSlope = Val(s(5))
        KerbSubbaseslope = Val(s(6))
        KerbExtensionslope = Val(s(7))
        ReDim depths(4)
        Dim mat(4) As String
        depths(1) = Val(s(8))
        depths(2) = Val(s(9))
        depths(3) = Val(s(10))
        depths(4) = Val(s(11))
        kerbMaterial = Trim(s(12))
        material1 = Trim(s(13))
        material2 = Trim(s(14))
        material3 = Trim(s(15))
        material4 = Trim(s(16))
        subGradeRule = Trim(s(17))
        whichSideToProcess = Trim(s(18))
        side = Trim(s(19))
    End Sub
    Public Sub addLineEntry(ByRef position As Integer, _
                         ByRef tWidth As Double, _
                         ByRef tSlope As Double, _
                         ByRef tdepth As Double, _
                         ByRef tLabel As String)
        ' Positions outside 1 to 3 are ignored without an error.
        If position >= 1 And position <= 3 Then
            awidth(position) = tWidth
            slope(position) = tSlope
            depth(position) = tdepth
            label(position) = tLabel
        End If
    End Sub
    ''' <summary>
    ''' Blank or zero entries are skipped, and later ones move down to fill the gap. For example,
    ''' "0.2", "", "0.15", "0" gives depths(1)=0.2 and depths(2)=0.15, with 3 and 4 left at 0.
    ''' </summary>
    Public Sub addDepths(ByRef v1 As String, ByRef v2 As String, ByRef V3 As String, ByRef v4 As String)
        ReDim depths(4)
        Dim I As Integer
        I = 0
        If Trim(v1) <> "" And Val(v1) <> 0 Then
            I = I + 1
            depths(I) = Val(v1)
        End If
        If Trim(v2) <> "" And Val(v2) <> 0 Then
            I = I + 1
            depths(I) = Val(v2)
        End If
        If Trim(V3) <> "" And Val(V3) <> 0 Then
            I = I + 1
            depths(I) = Val(V3)
        End If
        If Trim(v4) <> "" And Val(v4) <> 0 Then
            I = I + 1
            depths(I) = Val(v4)
        End If
        ReDim Preserve depths(4)
    End Sub

    ' levels only
    Public Sub returnJustDepths(ByRef tDepths() As Double)
        ' The caller receives the array through VB6.CopyArray, including the unused slot 0.
        tDepths = VB6.CopyArray(depths)
    End Sub
    Public Sub returnDepths(ByRef tDepths() As Double, _
                            ByRef mat1 As String, _
                            ByRef mat2 As String, _
                            ByRef mat3 As String, _
                            ByRef mat4 As String, _
                            ByRef tKerb As String, _
                            ByRef subRule As String)
        tDepths = VB6.CopyArray(depths)
        mat1 = material1
        mat2 = material2
        mat3 = material3
        mat4 = material4
        subRule = subGradeRule
        tKerb = kerbMaterial
    End Sub

    ''' <summary>
    ''' Five values come first, formatted to three decimals, then one field for each of
    ''' depths(1..UBound) and then the text fields, each with a trailing comma. Fields read back at
    ''' the positions breakString expects only when depths has an upper bound of 4; with the initial
    ''' single-element array, the materials shift down four places.
    ''' </summary>
    Public Function makeARDString() As String
        ' KERB, acl1, acl2, 0.2,0.15, 0.15, 0.15, 0.15, 0.2, 0.1, kerb, CBGM, HBGM, TBGM BottomDrainType, 1, RHS, ""
        ' KERB,   Main,   Main, 0.200,  0.200,  0.150,  0.125,  0.200, 2.000, 0.100, K, BASE, BASE, BASE, Land1, NO, 0, "Range 1,0,15.000,22.633,15.587,Main,"
        Dim s As String
        s = "KERB,"
        s = s & firstLabel & "," & secondLabel & ","
        s = s & Trim(myUtility.fPbFormat(kerbDepth, 10, 3)) & ","
        s = s & Trim(myUtility.fPbFormat(SubbaseExtension, 10, 3)) & ","
        s = s & Trim(myUtility.fPbFormat(KerbBottomSlope, 10, 3)) & ","
        s = s & Trim(myUtility.fPbFormat(KerbSubbaseslope, 10, 3)) & ","
        s = s & Trim(myUtility.fPbFormat(KerbExtensionslope, 10, 3)) & ","
        ' pavement components
        Dim I As Integer
        For I = 1 To UBound(depths)
            If I <> UBound(depths) Then
                s = s & Trim(myUtility.fPbFormat(depths(I), 10, 3)) & ","
            Else
                s = s & Trim(myUtility.fPbFormat(depths(I), 10, 3)) & ","
            End If
        Next I
        s = s & kerbMaterial & ","
        s = s & material1 & ","
        s = s & material2 & ","
        s = s & material3 & ","
        s = s & material4 & ","
        s = s & subGradeRule & ","
        s = s & whichSideToProcess & ","
        s = s & side & ","
        makeARDString = s
    End Function
End Class
