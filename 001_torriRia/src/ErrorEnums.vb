''' <summary>
''' How serious a clsErrorReport is.
''' </summary>
Public Enum errorlevel As Integer
    isinformation = 1
    iswarning = 2
    iserror = 3
    isCrash4 = 4
End Enum

''' <summary>
''' The kind of a road error message. clsErrorReporterONERoad indexes its headings by these values,
''' so they stay within 0..20.
''' </summary>
Public Enum errorReportingENUM As Integer
    noTINdata = 1
    alignVariation = 2
    profileVariation = 3
    CardCodeMisMatch = 4
    Other = 5
    alignmentVarError = 6
End Enum

''' <summary>
''' Why a lot point got no level. 0 is no error; 1 to 8 have a text in enumerrors.errors.
''' </summary>
Public Enum ERRORENUMS As Integer
    enone = 0
    ERP_OK = 0
    ERP_RoadNotFound = 1
    ERP_SurfaceNotFound = 2
    ERP_SurfaceOutOfBounds = 3
    ERP_FrontPointNotFound = 4
    nobackpoint = 5
    missingBackPoint8 = 8
    missingFrontPoint9 = 9
End Enum

''' <summary>
''' The texts shown after a lot point whose level failed, indexed by ERRORENUMS.
''' </summary>
Public Class enumerrors
    Public Shared ReadOnly errors() As String = {"", "Road not found", "Surface not found", "Surface out of bounds",
        "Front point not found", "No back point", "", "", "Missing back point", "Missing front point"}
End Class

''' <summary>
''' How a contour line ends: at a vertex, across a triangle, or where the data runs out.
''' </summary>
Public Enum contLineEnds As Integer
    noMoreData = 0
    aVertex = 1
    aTriangle = 2
End Enum
