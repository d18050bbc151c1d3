Option Compare Text
Imports Teigha.DatabaseServices

''' <summary>
''' Breaks one annotation string into lines no wider than maxWidth and places them as centred
''' drawing text for one cell. Each line is one clsSplitText0 in textlist, first line first.
''' </summary>
Public Class clsSplitText1

    '    this routine returns a list of clsSplitText0 that represent that split line

    Public textlist As List(Of clsSplitText0)
    ''' <summary>
    ''' textlist is always rebuilt here. Text measuring exactly maxWidth or more goes through the
    ''' word split, so only text strictly narrower than maxWidth stays on one line.
    ''' </summary>
    Public Sub New(splittext As String, textstyle As String, textht As Double, textangle As Integer, maxWidth As Double)
        ' The "\P" sequence becomes a space, so it acts as an ordinary word break.
        splittext = Replace(splittext, "\P", " ")

        '    if first line is less than max width then place it all in one clsSplitText0

        Dim textwidth As Double, textheight As Double
        Dim acadtext As clsSplitText0

        clsACW.textSize(splittext, textstyle, textht, textwidth, textheight)
        If textwidth < maxWidth Then
            '        this text is short enough for a single autocad entity
            textlist = New List(Of clsSplitText0)
            acadtext = New clsSplitText0
            acadtext.text = splittext
            acadtext.width = 0
            acadtext.angle = textangle
            textlist.Add(acadtext)
        Else
            '       text is too long for a single autocad entity
            '       split it into an array of words
            Dim words0 = Split(splittext, " ")

            Dim wordslist = New List(Of clsSplitText0)
            wordslist = New List(Of clsSplitText0)
            '       put each word in the arraylist as an clsSplitText0
            '       assumes each word is less than max width
            For Each word As String In words0
                ' Runs of spaces give empty tokens, which are dropped here.
                If Trim(word) <> "" Then
                    acadtext = New clsSplitText0
                    acadtext.text = Trim(word)
                    clsACW.textSize(acadtext.text, textstyle, textht, acadtext.width, textheight)
                    If acadtext.width > maxWidth Then
                        '           one or more words in this section are too long
                        '           these can remain in the wordslist, as they will occupy a separate affColumn
                        '           on their own
                        Dim templist2 As List(Of clsSplitText0)
                        ' The pieces go into wordslist like ordinary words. The join below may
                        ' still put a short neighbour beside a piece if the pair fits.
                        splitLongText(word, textstyle, textht, maxWidth, templist2)
                        wordslist.AddRange(templist2)
                    Else
                        wordslist.Add(acadtext)
                    End If
                End If
            Next

            '       keep spliting the string into clsSplitText0 until all words used up
            Dim wordsdone As Boolean = False
            textlist = New List(Of clsSplitText0)
            Dim b As String = ""
            While Not wordsdone

                If wordslist.Count = 0 Then
                    wordsdone = True
                ElseIf wordslist.Count = 1 Then
                    '           only last word remains
                    textlist.AddRange(wordslist)
                    wordsdone = True
                Else

                    ' This is a greedy fill that adds words to the first one until the next would
                    ' overflow, and removecount counts the words on the line. Example: with A, B,
                    ' C, where "A B" fits and "A B C" does not, removecount runs 1, 2, 3, is
                    ' stepped back to 2, and C starts the next line.
                    Dim a As String = wordslist.Item(0).text
                    '           a is a copy of each word consecutively from the start of the line
                    '           b contains valid string where a is the copy of string that is to be split
                    b = a
                    Dim broken As Boolean = False
                    Dim removecount As Integer = 1
                    For i = 1 To wordslist.Count - 1
                        a = a + " " & wordslist.Item(i).text
                        removecount += 1
                        clsACW.textSize(a, textstyle, textht, textwidth, textheight)

                        If textwidth > maxWidth Then
                            '                   width is too great so exit procedure

                            '                   remove extra word that does not fit
                            a = b

                            Dim acadAutocadText As New clsSplitText0
                            acadAutocadText.text = Trim(a)
                            textlist.Add(acadAutocadText)
                            broken = True
                            ' removecount never drops below 1, so each pass removes at least the
                            ' first word, even when that word alone is too wide, and the loop
                            ' always ends.
                            removecount -= 1
                            Exit For
                        Else
                            b = a
                        End If
                    Next
                    If broken Then
                        '               remove words corresponding to those successfully aligned in previous line
                        wordslist.RemoveRange(0, removecount)
                    Else
                        ' All remaining words fit, so they form the last line and the loop stops.
                        wordsdone = True
                        Dim acadAutocadText As New clsSplitText0
                        acadAutocadText.text = Trim(a)
                        textlist.Add(acadAutocadText)
                    End If
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' The input is one non-empty word, because the constructor skips blank ones, so Len is at
    ''' least 1 in the division below. Only the text of each returned piece is set, and its width
    ''' stays 0.
    ''' </summary>
    Public Sub splitLongText(splittext As String, textstyle As String, textht As Double, maxwidth As Double, ByRef localtextlist As List(Of clsSplitText0))
        '·  this routine receives a string longer than maxwidth and splits it up into clsSplitText0 whose
        '   width lies between maxwidth and the minimum, and adds them to localtextlist to return to main program

        splittext = Trim(splittext)
        '   textheight is always a default of the shortest character '^' in these fonts
        Dim widthcharacter As Double = 0
        Dim totalwidth As Double, totalheight As Double
        clsACW.textSize(splittext, textstyle, textht, totalwidth, totalheight)

        Dim acadtext As clsSplitText0

        '------------------------------------------------------------------------------------
        '   by getting the width of the string a character at a time

        Dim listOfChars = New List(Of clsSplitText0)
        Dim j As Integer
        For j = 1 To Len(splittext)

            '·  get width of each character
            '   use each character as the text object and find its width
            acadText = New clsSplitText0()
            acadText.text = Mid(splittext, j, 1)
            clsACW.textSize(acadText.text, textstyle, textht, acadText.width, totalheight)   '·  '^' this is used as the basis of the longest Character
            listOfChars.Add(acadText)
            widthcharacter = widthcharacter + acadText.width
        Next
        ' This is the spacing the glyphs get when set together, spread evenly over the characters.
        ' Example: the whole word is 10.0 wide and its 4 characters measured alone sum to 8.0, so
        ' each character adds 0.5. The value may be negative.
        Dim spacebetween As Double = (totalwidth - widthcharacter) / Len(splittext)
        '------------------------------------------------------------------------------------

        localtextlist = New List(Of clsSplitText0)
        Dim widthcount As Double = 0
        '      sum of width's of each character
        Dim acumtext As String = ""

        '´  Find all the characters up to the first to exceed maxwidth


        Dim k As Integer = 0
        Dim m As Integer = listOfChars.Count - 1

        Dim complete As Boolean = False
        acumtext = ""
        While Not complete
            Dim doneAll As Boolean = False
            If k > m Then
                complete = True
            Else

                ' k is the first character of the current piece, and the run grows until the
                ' accumulated width passes maxwidth.
                For i = k To m
                    acadText = listOfChars.Item(i)
                    acumtext = acumtext + acadText.text
                    widthcount = widthcount + acadText.width + spacebetween
                    If widthcount > maxwidth Then
                        If Len(Acumtext) = 1 Then
                            '                   first character is already too long, put it in as it's own thing and move to the next character
                            acadText = New clsSplitText0
                            acadText.text = Trim(acumtext)
                            localtextlist.Add(acadText)
                            widthcount = 0
                            acumtext = ""
                            ' A single character wider than maxwidth is kept alone, and the next
                            ' piece starts after it.
                            k = i + 1
                            doneAll = True
                            Exit For
                        Else
                            acadText = New clsSplitText0
                            acadText.text = Trim(Left(acumtext, Len(acumtext) - 1))
                            localtextlist.Add(acadText)
                            widthcount = 0
                            acumtext = ""
                            ' Otherwise the overflowing character is left out of this piece and
                            ' starts the next one. i is greater than k here, so k always advances
                            ' and the loop ends.
                            k = i
                            doneAll = True
                            Exit For
                        End If
                    End If
                Next
                If Not doneAll Then
                    '                all characters can be placed
                    acadText = New clsSplitText0
                    acadText.text = Trim(acumtext)
                    localtextlist.Add(acadText)
                    complete = True
                End If
            End If
        End While


    End Sub

    ''' <summary>
    ''' Needs textlist built by the constructor. Adds one clsAutocadText per line to container.text,
    ''' with the block of lines centred on (cellx, celly), and rotate counts quarter turns.
    ''' </summary>
    Public Sub savetext(container As clsMyObjectCollection, textstyle As String, textht As Double, cellx As Double, celly As Double, rotate As Integer, textlayer As String)
        '·  this routine converts the data in the textlist to text objects in coords and puts them into a container

        '  '  first put the text into local coordinates as if cell id's are to run left to right
        Dim nolines As Integer = textlist.Count

        '  '  set up local coordinate for the centre of each autocadtext object in the collection

        '  '  use the y variable at first as a running total of height, then as a running total of y
        Dim spacebetween As Double = 0.15 * textht '·  interline is by default 35% of textheight on autocad
        ' The line pitch is textht plus the gap. The first centre sits (n - 1) / 2 pitches above
        ' 0, so the block is centred. Example: 3 lines at textht 2.5 give a gap of 0.375, a pitch
        ' of 2.875, and centres at 2.875, 0 and -2.875.
        Dim y As Double = (nolines - 1) * 0.5 * (textht + spacebetween)
        ' textlist is reversed in place and stays reversed after this call, so a second call with
        ' rotate 1 or 3 puts the lines back in their original order.
        If rotate = 1 Or rotate = 3 Then
            textlist.Reverse()
        End If
        ' One pitch is added first because the loop subtracts before it assigns.
        y = y + spacebetween + textht


        For i As Integer = 0 To nolines - 1
            '  '  position of coordinate of centre of AutocadText
            y = y - (spacebetween + textht)
            textlist.Item(i).x = 0
            textlist.Item(i).y = y
        Next


        '  '  rotate and locate each autocad text object into drawing centre coordinates of the cell
        If rotate = 1 Or rotate = 3 Then
            Dim trans As New clsMatrixOLD
            trans.xTranslate = cellx
            trans.yTranslate = celly
            trans.rotation = rotate * 1.570796326794895
            For i As Integer = 0 To nolines - 1
                trans.multiplyBy(textlist.Item(i).x, textlist.Item(i).y)
            Next
        Else
            '          translate all autocadtext to centre of cell
            For i As Integer = 0 To nolines - 1
                textlist.Item(i).x += cellx
                textlist.Item(i).y += celly
            Next
        End If


        Dim t As clsAutocadText
        '  '  loop through the list converting to autocadText in drawing coordinates after rotating
        For i As Integer = 0 To nolines - 1
            t = New clsAutocadText
            With t
                .text = textlist.Item(i).text
                .x = textlist.Item(i).x
                .y = textlist.Item(i).y
                ' Centre/middle justification matches the stored positions, which are line
                ' centres.
                .horizontalMode = TextHorizontalMode.TextCenter
                .verticalMode = TextVerticalMode.TextVerticalMid
                .textSize = textht
                .textAngle = rotate * 1.570796326794895
                .textStyle = textstyle
                .textLayer = textlayer
            End With
            container.text.Add(t)
        Next


    End Sub

End Class
