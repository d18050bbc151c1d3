' Prints the host application's name, application name, full path and version to the debug output,
' then lists the loaded ARX modules whose names contain "aec".
Option Compare Text
Imports BricscadDb
Imports TeighaDNA

Module getversion
    Sub information_Renamed()


        Dim app_select As Object = App.ActiveDocument.Application
        Dim iX
        Dim Astr As String
        Dim var
        With app_select
            Astr = .Name
            Debug.Print(Astr + " name")
            Astr = .Application.Name
            Debug.Print(Astr + " application name")
            Astr = .FullName
            Debug.Print(Astr + " full name")
            Astr = .version
            Debug.Print(Astr + " version")
            var = .Application.ListArx
            For iX = LBound(var) To UBound(var)
                ' Under Option Compare Text this InStr ignores case, so "AEC" also matches.
                If InStr(var(iX), "aec") > 0 Then
                    Debug.Print("ListArx: " & var(iX))
                End If
            Next
        End With
    End Sub
End Module
