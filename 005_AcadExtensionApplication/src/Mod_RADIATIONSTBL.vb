' Lists radiations from a picked base point in a new model-space table, one row per further picked
' point with its description, DMS angle and distance from the base; picking ends when
' curpointnumber is 0.
Imports BricscadApp
Imports BricscadDb
Imports Bricscad
Imports Teigha.DatabaseServices

Module Mod_RADIATIONSTBL
   Dim acad_table As AcadTable
   Dim DIST As Double


   Public Sub CREATE_TBL()
      Dim pt(1) As Double
      Dim p1 As Object
      Dim tblrow As Integer = 1
      p1 = sub_registry.App.ActiveDocument.Utility.GetPoint(, "Insertion Point for Table <Select Existing Table> : ")
      aecpoint = SELECTPT()         'index 0
      ' A zero curpointnumber means no base point was picked, so no table is made.
      If curpointnumber = 0 Then
         Exit Sub
      Else
         pt(0) = aecpoint.Easting
         pt(1) = aecpoint.Northing
      End If

      ' Two rows, three columns: row 0 holds the title and row 1 is the first data row, already
      ' present.
      acad_table = sub_registry.App.ActiveDocument.ModelSpace.AddTable(p1, 2, 3, 1, 50)
      With acad_table
         .TitleSuppressed = False
         .SetCellValue(0, 0, "Radiations from " & aecpoint.Rawdescription)
      End With

      aecpoint = SELECTPT()         'index 1
      Do Until curpointnumber = 0     'when selection is completed
         deltaeast = aecpoint.Easting - pt(0)     'ADJUSTED EASTING
         deltanorth = aecpoint.Northing - pt(1)    'ADJUSTED NORTHING
         CALCANGLE = calcptangle(deltaeast, deltanorth)
         ' Plain planar distance from the base; for example, deltas of 3 and 4 give 5.000.
         DIST = Math.Sqrt(deltaeast * deltaeast + deltanorth * deltanorth)
         ' angle display
         If tblrow > 1 Then
            acad_table.InsertRows(tblrow, acad_table.GetRowHeight(1), 1)
         End If
         acad_table.SetCellValue(tblrow, 0, aecpoint.Rawdescription)
         acad_table.SetCellValue(tblrow, 1, DECI_to_DMS((Format(CALCANGLE, "0.000000")), 1))
         acad_table.SetCellValue(tblrow, 2, Format(DIST, "0.000"))
         tblrow = tblrow + 1
         aecpoint = SELECTPT()         'index l+1
      Loop

   End Sub

End Module
