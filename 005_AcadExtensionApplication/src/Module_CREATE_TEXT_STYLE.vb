' Creates or selects a named text style and makes it the drawing's current style, using the name,
' height, font and oblique angle found at fixed positions of a string list. A second routine swaps
' the current style's typeface. Each routine works inside its own transaction and commits it on
' every exit path.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports Teigha.BoundaryRepresentation
Imports Teigha.ColorScheming
Imports Teigha.LayerFilters
Imports Teigha.LayerManager
Imports Teigha.AdInternal
Imports Teigha.Runtime


Module Module_CREATE_TEXT_STYLE
    Public PREVIOUS_DTXT_STYLE As String = ""
    ''' <summary>
    ''' STYLE_ARRAY needs at least seven items. It reads index 1 as the style name, 3 as the height
    ''' (multiplied by currentscale()), 5 as the font family and 6 as the oblique angle in degrees.
    ''' </summary>
    Public Sub CREATE_TEXT_STYLE(STYLE_ARRAY As List(Of String))
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim trans As Transaction = db.TransactionManager.StartTransaction()
        Dim ed As Editor = doc.Editor

        Dim TEXTSIZE As Double = Val(STYLE_ARRAY(3)) * currentscale()
        ' Converts degrees to radians, so 15 becomes about 0.2618. Val returns 0 for text that is
        ' not a number, which leaves the style upright.
        Dim OBAngle As Double = Val(STYLE_ARRAY(6)) * Math.PI / 180


        Using (trans)
            Dim tt As TextStyleTable = trans.GetObject(db.TextStyleTableId, OpenMode.ForWrite, False)

            Dim newTextStyle As New TextStyleTableRecord()
            newTextStyle.Name = STYLE_ARRAY(1)
            ' A style that already exists is only made current; its font, size and angle are not
            ' changed.
            If tt.Has(STYLE_ARRAY(1)) Then
                db.Textstyle = tt(STYLE_ARRAY(1))
                trans.Commit()
                Exit Sub
            End If
            Try
                ' If Add throws, the transaction is committed and the routine ends without
                ' changing the current style.
                tt.Add(newTextStyle)
            Catch
                trans.Commit()
                Exit Sub
            End Try

            Try
                ' Any failure to build the descriptor from the given family name falls back to
                ' Arial.
                newTextStyle.Font = New FontDescriptor(STYLE_ARRAY(5), False, False, 0, 0)
            Catch
                newTextStyle.Font = New FontDescriptor("Arial", False, False, 0, 0)
            End Try

            If TEXTSIZE > 0 Then newTextStyle.PriorSize = TEXTSIZE
            If OBAngle = 0 Then
                newTextStyle.ObliquingAngle = 0
            Else
                newTextStyle.ObliquingAngle = OBAngle
            End If

            Try
                trans.AddNewlyCreatedDBObject(newTextStyle, True)
            Catch

            Finally
                ' Runs whether or not registering the record threw, so the new style is made
                ' current before the commit.
                db.Textstyle = newTextStyle.ObjectId
                trans.Commit()
            End Try

        End Using
    End Sub
    ''' <summary>
    ''' Opens the current text style for write and replaces only its font family with "PlayBill".
    ''' Bold, italic, character set and pitch/family are copied from the existing descriptor, and
    ''' the regen is issued before the commit.
    ''' </summary>
    Public Sub UpdateTextFont()
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Using trans As Transaction = db.TransactionManager.StartTransaction()
            Dim txtStyle As TextStyleTableRecord = trans.GetObject(db.Textstyle, OpenMode.ForWrite)

            Dim fontInfo As FontDescriptor = txtStyle.Font
            Dim newFontDescriptor As New FontDescriptor("PlayBill", _
                    fontInfo.Bold, fontInfo.Italic, _
                    fontInfo.CharacterSet, _
                    fontInfo.PitchAndFamily)
            txtStyle.Font = newFontDescriptor
            doc.Editor.Regen()
            trans.Commit()
        End Using
    End Sub
End Module
