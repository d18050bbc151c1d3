' Runs a modal dialog where the user picks a layout and a viewport scale option, and can also
' create a new layout. showForm fills the combo lists from the current drawing's comboDict, wires
' the control events and then blocks in ShowModalDialog. The dialog closes when cmdaddViewport or
' cmdCancel hides the form. The caller then reads okFromForm, formCancelled, cboScaleOption and
' cboUserScale.
Option Compare Text

Public Class clsfrmPolyViewportScaleAndLayout
    Public form As frmPolyViewportScaleAndLayout
    Dim currentDWG As clsALLData

    Public formCancelled As Boolean
    Public okFromForm As Boolean
    Public cboScaleOption As String
    Public cboUserScale As String

    Public Sub showForm()
        ' The drawing must be captured before fillcombos runs, because fillcombos and the event
        ' handlers all go through currentDWG.
        currentDWG = returnCurrentDrawing()
        form = New frmPolyViewportScaleAndLayout
        fillcombos()
        addHandlers()
        setUpScaleOptions()
        Bricscad.ApplicationServices.Application.ShowModalDialog(form)
    End Sub
    Sub addHandlers()
        ' Both lambdas on cmdAdd.Click run in the order they are added, so addLayoutHere runs
        ' before cmdaddViewport on each click.
        AddHandler form.cboScaleOption.SelectionChangeCommitted, Sub() setUpScaleOptions()
        AddHandler form.cmdAdd.Click, Sub() addLayoutHere()
        AddHandler form.cmdCancel.Click, Sub() cmdCancel()
        AddHandler form.cmdAdd.Click, Sub() cmdaddViewport()
    End Sub
    Sub cmdaddViewport()

        Dim testInput As String
        If Trim(form.cboLayoutName.Text) = "" Then
            testInput = GETTEXT(-9999, "Error.  Layout name not selected")
            okMessage(testInput)
            Exit Sub
        End If
        ' Combo 51 maps the displayed scale option text to an internal code. Only the code
        ' "ScDrawUser3" needs a user-entered scale.
        Dim aCode = currentDWG.comboDict.combos.Item(51).readText(form.cboScaleOption.Text)

        If aCode = "ScDrawUser3" Then
            If Trim(form.cboScale.Text) = "" Then
                testInput = GETTEXT(-9999, "Error. No scale specified")
                okMessage(testInput)
                Exit Sub
            End If
        End If
        ' The user scale text is stored even when the option doesn't use it, so a caller should
        ' only read it when cboScaleOption is "ScDrawUser3".
        cboUserScale = form.cboScale.Text
        cboScaleOption = aCode
        okFromForm = True
        form.Hide()
    End Sub

    Public Sub cmdCancel()
        formCancelled = True
        form.Hide()
    End Sub
    Sub addLayoutHere()
        Dim anumber As String
        anumber = GETTEXT(-9999, "Enter new layout name")
        Dim newname As String = myInputBox(anumber, "CSDLayout", form)
        ' A blank entry leaves the dialog quietly without a message, and nothing is created.
        If Trim(newname) = "" Then
            Exit Sub
        End If
        If invalidCharacterInName(Trim(newname)) Then
            anumber = GETTEXT(-9999, "Error.  Invalid characters in new name")
            anumber = anumber & " " & invalidCharString()
            okMessage(anumber)
            Exit Sub
        End If
        ' The name is checked before it is trimmed, but existingname trims its own copy, so "
        ' Plan " still matches an existing "PLAN".
        If Me.existingname(newname) Then
            anumber = GETTEXT(-9999, "Error.  New name already in use")
            okMessage(anumber)
            Exit Sub
        End If
        newname = Trim(newname)
        AddLayout(newname)


        ' The layout list in the drawing is rebuilt before combo 56 is refilled, so the new name
        ' appears in the list and can be selected.
        currentDWG.addLayoutsToCombo()
        currentDWG.comboDict.fillcombo(form.cboLayoutName, 56)
        form.cboLayoutName.Text = newname
    End Sub

    Public Function existingname(newname As String) As Boolean
        Dim tl As List(Of String) = clsACW.getlayoutnames()
        newname = Trim(UCase(newname))
        For Each aLayout In tl
            If Trim(UCase(aLayout)) = newname Then
                Return True
            End If
        Next
        Return False
    End Function

    Sub setUpScaleOptions()
        ' The user scale box is hidden by default and shown only for the "ScDrawUser3" code. This
        ' runs once at start-up and again each time the option selection changes.
        Dim aCode = currentDWG.comboDict.combos.Item(51).readText(form.cboScaleOption.Text)
        form.cboScale.Visible = False
        If aCode = "ScDrawUser3" Then
            form.cboScale.Visible = True
        End If
    End Sub
    Public Sub fillcombos()
        ' The scale and layout lists in comboDict are refreshed first, so combos 52, 51 and 56 are
        ' filled from current data.
        currentDWG.addScaleCombos()
        currentDWG.addLayoutsToCombo()
        currentDWG.comboDict.fillcombo(form.cboScale, 52)
        currentDWG.comboDict.fillcombo(form.cboScaleOption, 51)
        currentDWG.comboDict.fillcombo(form.cboLayoutName, 56)
    End Sub


End Class
