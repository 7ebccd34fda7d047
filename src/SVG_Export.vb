''' <summary>
''' Turns a machining program already loaded into the grid Form1.DGV_MprDatei into an SVG drawing of
''' the panel, with one user unit per millimetre. Svg_erzeugen opens the file and fills TeBo_MassX
''' and TeBo_MassY with the panel size. It then runs the writers in a fixed order: header, panel
''' outline, contours, other macros, closing tag. Each writer reads grid rows whose column 1 starts
''' a program line and whose later columns hold key=value cells. Y values are mirrored against the
''' height in TeBo_MassY, since SVG counts y downward. Numbers are parsed after turning '.' into ','
''' and written after turning ',' back into '.', which relies on a comma-decimal current culture.
''' </summary>
Module SVG_Export

    ''' <summary>
    ''' Entry point. The writers must run in this order: Plattenmass_finden fills the size boxes
    ''' that the header, the outline and every Y mirror read, and the closing tag has to follow all
    ''' shapes, which are written line by line to the same open writer.
    ''' </summary>
    Sub Svg_erzeugen(Dateiordner As String, Dateiname As String)
        On Error GoTo Fehler

        '----- Dateiname anpassen
        Dateiname = Replace(Dateiname, ".mpr", ".svg", , , CompareMethod.Text)

        '----- Dateipfad erzeugen
        Dim Zieldatei As String = Dateiordner & Dateiname
        ' Dateiordner must end with a path separator, since it is joined directly to the name.
        ' '.mpr' in any case becomes '.svg', so the program itself is never overwritten. The writer
        ' creates or overwrites the file and writes UTF-8, matching the XML declaration.
        Dim Datei As New System.IO.StreamWriter(Zieldatei)

        '----- Plattenmasse ermitteln
        Form1.TeBo_MassX.Text = ""
        Form1.TeBo_MassY.Text = ""
        ' Both boxes are emptied just before this call, so the fallback test in Plattenmass_finden
        ' sees only sizes from this program and not values left from an earlier run.
        Plattenmass_finden()

        '----- Kopfzeile schreiben
        Svg_Kopf_schreiben(Datei)

        '----- Werstkück erzeugen
        Werkstueck_erzeugen(Datei)

        '----- Konturen schreiben
        Svg_Konturen_schreiben(Datei)

        '----- alle anderen Makros schreiben
        Alle_anderen_Makros_schreiben(Datei)

        '----- Ende schreiben
        Svg_Ende_schreiben(Datei)

        '----- Datei schließen
        Datei.Close()
        Datei = Nothing
        ' Exit Sub keeps the normal path from running into Fehler and showing a message.
        Exit Sub

' Errors from called writers that have no handler of their own end up here, and the remaining
' steps are skipped. The file is closed with what was written so far, so it is not left locked.
Fehler:
        ' Datei is still Nothing when the StreamWriter constructor itself failed, for example for
        ' a missing folder, so there is nothing to close.
        If Datei IsNot Nothing Then Datei.Close()
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)

    End Sub

    ''' <summary>
    ''' Fills TeBo_MassX and TeBo_MassY with the panel length and width as text with a decimal
    ''' comma. The first pass looks in every row starting with '[H' for cells starting with _BSX and
    ''' _BSY; because the scan never stops early, the last matching cell wins, and '_BSX=800.5'
    ''' gives '800,5'. Only if either box is still empty does the second pass read L= and B= from
    ''' rows starting with '[001', and it then overwrites each box whose key it finds.
    ''' </summary>
    Private Sub Plattenmass_finden()
        ' An error here only shows a message; if a box stays empty, converting it to Double in
        ' Svg_Kopf_schreiben raises an error that ends up in the handler of Svg_erzeugen.
        On Error GoTo Fehler
        '===========================================
        ' PLatenmaße finden
        '===========================================
        Dim MPRzeile As String
        Dim ZellInhalt As String
        Dim split_inhalt() As String

        For TabZ As Integer = 0 To Form1.DGV_MprDatei.Rows.Count - 1
            ' Column 1 holds the start of the program line, which decides what kind of line the
            ' row is.
            MPRzeile = Form1.DGV_MprDatei.Rows(TabZ).Cells(1).Value
            '--------------------------------
            '----- Beginn Baugruppen-Makro
            '--------------------------------
            If Microsoft.VisualBasic.Left(MPRzeile, 2) = "[H" Then
                For SpaZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                    If Form1.DGV_MprDatei.Rows(TabZ).Cells(SpaZ).Value <> "" Then
                        ZellInhalt = Form1.DGV_MprDatei.Rows(TabZ).Cells(SpaZ).Value
                        If Microsoft.VisualBasic.Left(ZellInhalt, 4) = "_BSX" Then
                            ' Only the part after the first '=' up to any second '=' is kept, and
                            ' the key is matched by its first four characters only, so longer keys
                            ' starting with _BSX match as well.
                            split_inhalt = Split(ZellInhalt, "=")
                            Form1.TeBo_MassX.Text = Replace(split_inhalt(1), ".", ",")
                        End If
                        If Microsoft.VisualBasic.Left(ZellInhalt, 4) = "_BSY" Then
                            split_inhalt = Split(ZellInhalt, "=")
                            Form1.TeBo_MassY.Text = Replace(split_inhalt(1), ".", ",")
                        End If
                    End If
                Next

            End If
        Next

        If Form1.TeBo_MassX.Text = "" Or Form1.TeBo_MassY.Text = "" Then
            '-------------------------------------
            '--- Platte ist Makro "001"
            '-------------------------------------
            For TabZ As Integer = 0 To Form1.DGV_MprDatei.Rows.Count - 1
                MPRzeile = Form1.DGV_MprDatei.Rows(TabZ).Cells(1).Value
                If Microsoft.VisualBasic.Left(MPRzeile, 4) = "[001" Then
                    For SpaZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                        If Form1.DGV_MprDatei.Rows(TabZ).Cells(SpaZ).Value <> "" Then
                            ZellInhalt = Form1.DGV_MprDatei.Rows(TabZ).Cells(SpaZ).Value
                            ' UCase lets 'l=' and 'L=' both match; a key such as 'LA=' does not,
                            ' because its first two characters are 'LA'.
                            If Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Left(ZellInhalt, 2)) = "L=" Then
                                split_inhalt = Split(ZellInhalt, "=")
                                ' Values here may be quoted, so Chr(34), the double quote, is
                                ' stripped before the point becomes a comma: "600.0" in quotes
                                ' ends as 600,0.
                                Form1.TeBo_MassX.Text = Replace(split_inhalt(1), Chr(34), "")
                                Form1.TeBo_MassX.Text = Replace(Form1.TeBo_MassX.Text, ".", ",")
                            End If

                            If Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Left(ZellInhalt, 2)) = "B=" Then
                                split_inhalt = Split(ZellInhalt, "=")
                                Form1.TeBo_MassY.Text = Replace(split_inhalt(1), Chr(34), "")
                                Form1.TeBo_MassY.Text = Replace(Form1.TeBo_MassY.Text, ".", ",")
                            End If

                        End If
                    Next
                End If
            Next
        End If

        Exit Sub
Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub


    ''' <summary>
    ''' Writes the XML declaration and the opening svg tag. width and height carry 'mm' while the
    ''' viewBox uses the same bare numbers, so one user unit is one millimetre and all later
    ''' coordinates can be written in millimetres.
    ''' </summary>
    Private Sub Svg_Kopf_schreiben(objDatei As System.IO.StreamWriter)

        ' The implicit Text-to-Double conversion reads the comma-decimal text stored by
        ' Plattenmass_finden and throws on an empty box.
        Dim Dec_MassX As Double = Form1.TeBo_MassX.Text
        Dim Dec_MassY As Double = Form1.TeBo_MassY.Text
        ' '0.##' rounds to at most two decimals and drops trailing zeros: 800,456 becomes '800,46'
        ' and 600 stays '600'; the comma the culture puts in is then swapped for a point.
        Dim Dec9_2 As String = "0.##"

        objDatei.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
        objDatei.WriteLine("<!-- Creator: maker.example mpr2svg -->")
        objDatei.WriteLine("<!-- (c) 2024 by N.N. -->")

        objDatei.WriteLine("<svg xmlns=""http://www.w3.org/2000/svg"" xml:space=""preserve""")
        objDatei.WriteLine("     width=""" & Replace(Dec_MassX.ToString(Dec9_2), ",", ".") & "mm"" height=""" & Replace(Dec_MassY.ToString(Dec9_2), ",", ".") & "mm""")
        objDatei.WriteLine("     viewBox=""0 0 " & Replace(Dec_MassX.ToString(Dec9_2), ",", ".") & " " & Replace(Dec_MassY.ToString(Dec9_2), ",", ".") & """>")
        objDatei.WriteLine("     <title>svg from WoodWOP</title>")

    End Sub

    ''' <summary>
    ''' Draws the panel outline as an unfilled rectangle at the origin. CInt rounds to the nearest
    ''' integer with ties to even, so 800,5 gives width 800 and 801,5 gives 802, while the viewBox
    ''' in Svg_Kopf_schreiben keeps up to two decimals.
    ''' </summary>
    Private Sub Werkstueck_erzeugen(objDatei As System.IO.StreamWriter)

        Dim Dec_MassX As Double = Form1.TeBo_MassX.Text
        Dim Dec_MassY As Double = Form1.TeBo_MassY.Text

        objDatei.WriteLine("<rect width=""" & CInt(Dec_MassX).ToString & """ height=""" & CInt(Dec_MassY) & """ x=""0"" y=""0"" fill = ""none"" stroke-width = ""1"" stroke=""black""/>")
    End Sub


    '----------------------------------------
    ' Bereich zum Schreiben der Konturen
    '----------------------------------------
    Private Sub Svg_Konturen_schreiben(objDatei As System.IO.StreamWriter)
        ' Writes one unfilled path per contour inside a group that sets the stroke once. A contour
        ' starts at a row whose column 1 begins with ']'; the rows directly after it that begin
        ' with '$' are its elements. Cell 2 of an element row names its type: KP start point (M),
        ' KL line (L or l), KA arc (A or a); other types add nothing.
        objDatei.WriteLine("<g fill = ""none"" stroke-width=""1"" stroke=""#000000"">")

        Dim split_inhalt() As String
        Dim MPRzeile As String
        Dim ZellenInhalt As String
        ' X, Y, Radius and DS are declared outside all loops, so an element row that lacks one of
        ' these keys reuses the value from the element before it, even one from an earlier
        ' contour.
        Dim X As String = ""
        Dim Y As String = ""
        Dim Radius As String = ""
        Dim DS As String = ""
        Dim pfadbefehl As String = ""
        ' Panel height used to mirror every absolute Y: y on screen = MassY - Y.
        Dim MassY As Double = Replace(Form1.TeBo_MassY.Text, ".", ",")
        Dim relativ As Boolean

        For TabZ As Integer = 0 To Form1.DGV_MprDatei.Rows.Count - 1
            MPRzeile = Form1.DGV_MprDatei.Rows(TabZ).Cells(1).Value
            If Microsoft.VisualBasic.Left(MPRzeile, 1) = "]" Then
                ' Each contour starts a fresh path string; it is written even when no '$' row
                ' follows, which gives an empty d attribute.
                pfadbefehl = "<path d="""
                '----- Makro lesen
                For SpaZ As Integer = TabZ + 1 To Form1.DGV_MprDatei.Rows.Count - 1
                    MPRzeile = Form1.DGV_MprDatei.Rows(SpaZ).Cells(1).Value
                    ' Stopping at the first row that does not start with '$' keeps the program
                    ' lines that follow out of this path.
                    If Microsoft.VisualBasic.Left(MPRzeile, 1) <> "$" Then Exit For

                    '--------------------------------
                    '----- Konturpunkte schreiben
                    '-------------------------------
                    If Microsoft.VisualBasic.Left(MPRzeile, 1) = "$" Then

                        ' Start point: X is written as read and Y is mirrored. With MassY 600,
                        ' 'X=50' and 'Y=100' the path gets 'M50,500'.
                        If Microsoft.VisualBasic.Left(Form1.DGV_MprDatei.Rows(SpaZ).Cells(2).Value, 2) = "KP" Then
                            For ZeiZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                                If Form1.DGV_MprDatei.Rows(SpaZ).Cells(ZeiZ).Value <> "" Then
                                    ZellenInhalt = Form1.DGV_MprDatei.Rows(SpaZ).Cells(ZeiZ).Value
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "X=" Then
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        X = split_inhalt(1)
                                    End If
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "Y=" Then
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        Y = split_inhalt(1)
                                    End If
                                End If
                            Next

                            '----- Y-Wert umrechnen
                            Dim dec_y As Double = Replace(Y, ".", ",")
                            dec_y = MassY - dec_y
                            ' dec_y.ToString follows the current culture, so the comma it produces
                            ' is swapped back for the point SVG needs.
                            pfadbefehl &= "M" & X & "," & Replace(dec_y.ToString, ",", ".")
                        End If


                        ' Straight line to X/Y. An '@' in either coordinate marks the whole
                        ' element as relative and selects the lowercase command; relativ is reset
                        ' for each element row.
                        If Microsoft.VisualBasic.Left(Form1.DGV_MprDatei.Rows(SpaZ).Cells(2).Value, 2) = "KL" Then
                            relativ = False
                            For ZeiZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                                If Form1.DGV_MprDatei.Rows(SpaZ).Cells(ZeiZ).Value <> "" Then
                                    ZellenInhalt = Form1.DGV_MprDatei.Rows(SpaZ).Cells(ZeiZ).Value
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "X=" Then
                                        If InStr(ZellenInhalt, "@") <> 0 Then relativ = True
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        X = Replace(split_inhalt(1), "@", "")
                                    End If
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "Y=" Then
                                        If InStr(ZellenInhalt, "@") <> 0 Then relativ = True
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        Y = Replace(split_inhalt(1), "@", "")
                                    End If
                                End If
                            Next

                            If relativ Then
                                pfadbefehl &= " l"
                            Else
                                pfadbefehl &= " L"
                            End If

                            '----- Y-Wert umrechnen
                            Dim dec_y As Double = Replace(Y, ".", ",")
                            ' Relative offsets are only negated, because mirroring reverses the Y
                            ' direction: 'Y=@50' becomes -50. Absolute values are mirrored against
                            ' MassY instead, so with MassY 600 'Y=200' becomes 400. X needs no
                            ' change in either case.
                            If relativ Then
                                dec_y *= -1
                            Else
                                dec_y = MassY - dec_y
                            End If

                            pfadbefehl &= X & "," & Replace(dec_y.ToString, ",", ".")

                        End If


                        ' Arc to X/Y with radius R, written as SVG A or a with equal x and y
                        ' radius and no axis rotation. Relative handling and the Y mirror work as
                        ' for KL.
                        If Microsoft.VisualBasic.Left(Form1.DGV_MprDatei.Rows(SpaZ).Cells(2).Value, 2) = "KA" Then
                            relativ = False
                            For ZeiZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                                If Form1.DGV_MprDatei.Rows(SpaZ).Cells(ZeiZ).Value <> "" Then
                                    ZellenInhalt = Form1.DGV_MprDatei.Rows(SpaZ).Cells(ZeiZ).Value
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "X=" Then
                                        If InStr(ZellenInhalt, "@") <> 0 Then relativ = True
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        X = Replace(split_inhalt(1), "@", "")
                                    End If
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "Y=" Then
                                        If InStr(ZellenInhalt, "@") <> 0 Then relativ = True
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        Y = Replace(split_inhalt(1), "@", "")
                                    End If
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 2) = "R=" Then
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        Radius = split_inhalt(1)
                                    End If
                                    If Microsoft.VisualBasic.Left(ZellenInhalt, 3) = "DS=" Then
                                        split_inhalt = Split(ZellenInhalt, "=")
                                        DS = split_inhalt(1)
                                    End If
                                End If
                            Next

                            If relativ Then
                                pfadbefehl &= " a"
                            Else
                                pfadbefehl &= " A"
                            End If

                            pfadbefehl &= Radius & "," & Radius & " 0"
                            ' DS sets the two SVG flags: large-arc is 1 for DS 2 or 3, and sweep
                            ' is 1 for DS 0 or 2. So DS 0 gives '0 1', 1 gives '0 0', 2 gives '1
                            ' 1' and 3 gives '1 0'; any other value, including the initial empty
                            ' one, gives '0 0'.
                            If DS = "2" Or DS = "3" Then
                                pfadbefehl &= " 1"
                            Else
                                pfadbefehl &= " 0"
                            End If
                            If DS = "0" Or DS = "2" Then
                                pfadbefehl &= " 1"
                            Else
                                pfadbefehl &= " 0"
                            End If

                            '----- Y-Wert umrechnen
                            Dim dec_y As Double = Replace(Y, ".", ",")
                            If relativ Then
                                dec_y *= -1
                            Else
                                dec_y = MassY - dec_y
                            End If

                            pfadbefehl &= " " & X & "," & Replace(dec_y.ToString, ",", ".")

                        End If


                    End If
                Next
                ' Closes the d attribute without a Z, so a contour is closed only when its last
                ' element returns to the start point.
                pfadbefehl &= """/> "
                objDatei.WriteLine(pfadbefehl)
            End If
        Next

        ' The group ends here, so the macros written afterwards carry their own stroke or fill
        ' settings.
        objDatei.WriteLine("</g>")

    End Sub


    '----------------------------------------
    ' die Makros
    '----------------------------------------
    Private Sub Alle_anderen_Makros_schreiben(objDatei As System.IO.StreamWriter)
        ' Makros_auswerten has no handler of its own, so an error in any macro except
        ' BohrenVertikal_2_Kreis, which catches its own, lands here. The message is shown, the
        ' loop stops and all later macros are left out, while Svg_erzeugen still writes the
        ' closing tag.
        On Error GoTo Fehler

        '----- alle Makros in MPR-Datei durchlaufen
        Dim MPRzeile As String
        '--------------------------------
        '----- Alle Makros durchlaufen
        '--------------------------------
        For TabZ As Integer = 0 To Form1.DGV_MprDatei.Rows.Count - 1
            MPRzeile = Form1.DGV_MprDatei.Rows(TabZ).Cells(1).Value
            ' Macro rows start with '<' in column 1, and rows with anything in column 0 are
            ' skipped. The first four characters, such as '<109', select the macro in
            ' Makros_auswerten.
            If Left(MPRzeile, 1) = "<" And Form1.DGV_MprDatei.Rows(TabZ).Cells(0).Value = "" Then
                Makros_auswerten(Left(MPRzeile, 4), TabZ, objDatei)
            End If
        Next
        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    ''' <summary>
    ''' Draws one macro from the cells of row Row only. '&lt;102' goes to BohrenVertikal_2_Kreis,
    ''' '&lt;109' is drawn as a line or a rotated rectangle, and '&lt;112' as a rectangle or a
    ''' circle; other IDs write nothing.
    ''' </summary>
    Private Sub Makros_auswerten(ID As String, Row As Integer, objDatei As System.IO.StreamWriter)

        '----------------------------------------------
        ' Bereich zum Schreiben der anderen Makros
        '----------------------------------------------
        If ID = "<102" Then BohrenVertikal_2_Kreis(Row, objDatei)
        If ID = "<109" Then
            Dim richtung As String = ""
            Dim split_inhalt() As String
            Dim ZellenInhalt As String
            Dim zellinhalt As String
            Dim ZellenText As String
            Dim XA As String = ""
            Dim YA As String = ""
            Dim XE As String = ""
            Dim YE As String = ""
            Dim NB As String = ""
            Dim NBwert As Double
            Dim xpz As Double
            Dim ypz As Double
            Dim xpz_nr As Double
            Dim ypz_nr As Double
            Dim xpze As Double
            Dim ypze As Double
            Dim Pfad As String
            Dim breit As Double
            Dim hoch As Double
            Dim XAzeile As String
            Dim YAzeile As String
            Dim rotate As String
            Dim Laengezeile As String
            Dim RK As String = ""

            ' Here TabZ walks the columns of row Row. InStr returns the position of '=', and any
            ' non-zero position counts as True.
            For TabZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                If Form1.DGV_MprDatei.Rows(Row).Cells(TabZ).Value <> "" Then
                    ZellenInhalt = Form1.DGV_MprDatei.Rows(Row).Cells(TabZ).Value
                    If InStr(ZellenInhalt, "=") Then
                        ' split_inhalt(0) is the key and split_inhalt(1) the value, and keys are
                        ' compared as whole words rather than by prefix.
                        split_inhalt = Split(ZellenInhalt, "=")
                        ZellenText = split_inhalt(0)
                        zellinhalt = split_inhalt(1)
                        If ZellenText = "XA" Then
                            ' Quotes are stripped and '.' becomes ',' before CDbl, so a quoted
                            ' 12.5 gives 12,5; the Replace inside CDbl then finds no point left.
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            XA = zellinhalt
                            xpz = CDbl(Replace(XA, ".", ","))
                        End If
                        If ZellenText = "YA" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            YA = zellinhalt
                            ypz = CDbl(Replace(YA, ".", ","))
                        End If
                        If ZellenText = "XE" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            XE = zellinhalt
                            xpze = CDbl(Replace(XE, ".", ","))
                        End If
                        If ZellenText = "YE" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            YE = zellinhalt
                            ypze = CDbl(Replace(YE, ".", ","))
                        End If

                        If ZellenText = "NB" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            NB = zellinhalt
                            NBwert = CDbl(Replace(NB, ".", ","))
                        End If

                        If ZellenText = "RK" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            RK = zellinhalt
                        End If

                    End If
                End If
            Next

            ' With a width NB the element is drawn as a filled rectangle of that width along the
            ' line from (XA,YA) to (XE,YE); without NB it is a black line one unit wide. richtung
            ' collects RE or LI for the X direction and OB or UN for Y.
            If NB <> "" Then
                If xpze > xpz Then
                    breit = xpze - xpz
                    richtung = "RE"
                Else
                    breit = xpz - xpze
                    richtung = "LI"
                End If

                Dim hypo, rotateDouble As Double
                If ypze > ypz Then
                    hoch = ypze - ypz
                    richtung &= "OB"
                Else
                    hoch = ypz - ypze
                    richtung &= "UN"
                End If
                ' Atan of the absolute rise over the absolute run gives 0 to 90 degrees, and a
                ' vertical line (breit 0) gives 90 through the infinite quotient. The branches
                ' below turn this into SVG's clockwise angle on the mirrored axis.
                rotateDouble = Math.Atan(hoch / breit) * (180 / Math.PI)

                ' REOB, right and up in program coordinates, points up-right on screen, so the
                ' angle is negated: start (0,0) to end (100,100) gives 45 and then -45. LIOB
                ' becomes 180 + a and LIUN 180 - a, while REUN keeps a, since down-right on screen
                ' is already clockwise.
                If richtung = "REOB" Then
                    rotateDouble = rotateDouble * -1
                End If
                If richtung = "LIOB" Then
                    rotateDouble = rotateDouble + 180
                End If
                If richtung = "LIUN" Then
                    rotateDouble = rotateDouble * -1
                    rotateDouble = rotateDouble + 180
                End If
                If richtung = "REUN" Then
                End If

                ' hypo is the line length and becomes the rectangle width; from (0,0) to (30,40)
                ' it is 50.
                hypo = Math.Sqrt(breit * breit + hoch * hoch)

                ' RK places the band across the line in program coordinates, before mirroring.
                ' WRKL raises the corner by NB, so the band lies to the left of the travel
                ' direction as drawn. NoWRK raises it by NB/2, which centres the band on the line.
                ' WRKR starts it at the line, on the right. Any other RK leaves ypz_nr at 0, which
                ' the mirror below turns into massy.
                xpz_nr = xpz
                If RK = "WRKL" Then ypz_nr = ypz + NBwert
                If RK = "NoWRK" Then ypz_nr = ypz + NBwert / 2
                If RK = "WRKR" Then ypz_nr = ypz

                Dim massy As Double = Replace(Form1.TeBo_MassY.Text, ".", ",")
                ypz_nr = massy - ypz_nr
                ypz = massy - ypz

                XAzeile = Replace(xpz_nr.ToString, ",", ".")
                YAzeile = Replace(ypz_nr.ToString, ",", ".")
                YA = Replace(ypz.ToString, ",", ".")
                Laengezeile = Replace(hypo.ToString, ",", ".")
                NB = Replace(NBwert.ToString, ",", ".")
                rotate = Replace(rotateDouble.ToString, ",", ".")
                ' The rectangle is built unrotated from (XAzeile,YAzeile) with length hypo and
                ' height NB, then turned about the mirrored start point. Example: start (0,0), end
                ' (100,0), NB 10, RK WRKL and massy 600 give width 100 at x 0, y 590 with
                ' rotate(0, 0, 600).
                Pfad = "<rect width=""" & Laengezeile & """ height=""" & NB & """ x=""" & XAzeile & """ y=""" & YAzeile & """"
                Pfad &= " transform=""rotate(" & rotate & ", " & XAzeile & ", " & YA & ")"""
                Pfad &= " fill=""#7F7F7F""/>"
                objDatei.WriteLine(Pfad)
            Else

                ' Without NB both ends are mirrored and written as a plain line, and the X values
                ' pass through Double, so '100,0' is written as '100'.
                Dim massy As Double = Replace(Form1.TeBo_MassY.Text, ".", ",")
                ypz = massy - ypz
                ypze = massy - ypze

                XA = Replace(xpz.ToString, ",", ".")
                YA = Replace(ypz.ToString, ",", ".")
                XE = Replace(xpze.ToString, ",", ".")
                YE = Replace(ypze.ToString, ",", ".")
                Pfad = "<line x1=""" & XA & """ y1=""" & YA & """ x2=""" & XE & """ y2=""" & YE & """"
                Pfad &= " stroke-width=""1"" stroke=""#000000""/>"
                objDatei.WriteLine(Pfad)

            End If
        End If

        ' Taschenmakro
        If ID = "<112" Then
            ' Pocket: centre XA/YA, length LA along X, width BR, corner radius RD and angle WI,
            ' all read from this row; keys that are missing stay 0 for this call.
            Dim split_inhalt() As String
            Dim ZellenInhalt As String
            Dim zellinhalt As String
            Dim ZellenText As String
            Dim XA As String = ""
            Dim YA As String = ""
            Dim RD As String = ""
            Dim LA As String = ""
            Dim BR As String = ""
            Dim WI As String = ""
            Dim xpz As Double
            Dim ypz As Double
            Dim xpze As Double
            Dim ypze As Double
            Dim Pfad As String
            Dim radius As Double
            Dim laenge As Double
            Dim breite As Double
            Dim winkel As Double
            Dim XAzeile As String
            Dim YAzeile As String
            Dim istKreis As Boolean = False

            For spa_z As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
                If Form1.DGV_MprDatei.Rows(Row).Cells(spa_z).Value <> "" Then
                    ZellenInhalt = Form1.DGV_MprDatei.Rows(Row).Cells(spa_z).Value
                    If InStr(ZellenInhalt, "=") Then
                        split_inhalt = Split(ZellenInhalt, "=")
                        ZellenText = split_inhalt(0)
                        zellinhalt = split_inhalt(1)
                        If ZellenText = "XA" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            XA = zellinhalt
                            xpz = CDbl(Replace(XA, ".", ","))
                        End If
                        If ZellenText = "YA" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            YA = zellinhalt
                            ypz = CDbl(Replace(YA, ".", ","))
                        End If

                        If ZellenText = "RD" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            RD = zellinhalt
                            radius = CDbl(Replace(RD, ".", ","))
                        End If
                        If ZellenText = "LA" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            LA = zellinhalt
                            laenge = CDbl(Replace(LA, ".", ","))

                        End If
                        If ZellenText = "BR" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            BR = zellinhalt
                            breite = CDbl(Replace(BR, ".", ","))

                        End If
                        If ZellenText = "WI" Then
                            zellinhalt = Replace(zellinhalt, Chr(34), "")
                            zellinhalt = Replace(zellinhalt, ".", ",")
                            WI = zellinhalt
                            winkel = CDbl(Replace(WI, ".", ","))
                        End If
                    End If
                End If
            Next


            ' Missing sides are derived from the radius, and the pocket becomes a circle when it
            ' is a square of side 2·RD or when only RD is given. LA 40, BR 0, RD 5 gives a 40 by
            ' 10 rectangle with rounded corners; LA 20, BR 0, RD 10 gives 20 by 20 and so a circle
            ' of radius 10; LA 0, BR 0, RD 8 gives a circle of radius 8.
            If laenge > 0 And breite = 0 And radius > 0 Then breite = radius * 2
            If laenge = 0 And breite > 0 And radius > 0 Then laenge = radius * 2
            If laenge = breite And laenge = radius * 2 Then istKreis = True
            If laenge = 0 And breite = 0 And radius > 0 Then istKreis = True

            ' rückrechnen
            Dim massy As Double = Replace(Form1.TeBo_MassY.Text, ".", ",")
            ' Only the centre is mirrored, and the corner is then found from the mirrored centre,
            ' so the rectangle stays centred: centre Y 100, BR 40 and massy 600 give corner y 480.
            ypz = massy - ypz

            xpze = xpz - (laenge / 2)
            ypze = ypz - (breite / 2)

            ' Rückrechnung
            XAzeile = Replace(xpze.ToString, ",", ".")
            YAzeile = Replace(ypze.ToString, ",", ".")
            ' Program angles turn counter-clockwise while SVG rotate turns clockwise on screen, so
            ' WI 30 becomes 330. A missing WI gives 360, a full turn that draws the pocket
            ' unrotated.
            winkel = 360 - winkel
            LA = Replace(laenge.ToString, ",", ".")
            BR = Replace(breite.ToString, ",", ".")
            XA = Replace(xpz.ToString, ",", ".")
            YA = Replace(ypz.ToString, ",", ".")
            WI = Replace(winkel.ToString, ",", ".")
            RD = Replace(radius.ToString, ",", ".")
            If Not istKreis Then
                Pfad = "<rect width=""" & LA & """ height=""" & BR & """ x=""" & XAzeile & """ y=""" & YAzeile & """"
                ' Corners are rounded with the pocket radius unless the form's ChBo_TaschenEckig
                ' box is checked.
                If radius > 0 And Form1.ChBo_TaschenEckig.Checked = False Then Pfad &= " rx=""" & RD & """ ry=""" & RD & """"

                ' The rotation centre is the mirrored pocket centre, so the pocket turns in place.
                If winkel > 0 Then Pfad &= " transform=""rotate(" & WI & ", " & XA & ", " & YA & ")"""
                Pfad &= " fill=""#7F7F7F""/>"
                objDatei.WriteLine(Pfad)

            Else
                ' The circle uses RD as its radius; in the only-RD case LA and BR are not needed.
                Pfad = "<circle cx=""" & XA & """ cy=""" & YA & """ r=""" & RD & """"
                Pfad &= " fill=""#7F7F7F""/>"
                objDatei.WriteLine(Pfad)

            End If


        End If

        If ID = "<119" Then
        End If


    End Sub


    ''' <summary>
    ''' Draws vertical drillings as filled circles of diameter DU. AN gives the hole count, or LA
    ''' and AB give it through Int(LA/|AB|)+1, and AB is the spacing. The row runs at an angle taken
    ''' from WI, from an ARCTAN expression in WI, or from the direction XR/YR. MI=1 centres the row
    ''' on XA/YA; otherwise the first hole sits there.
    ''' </summary>
    Private Sub BohrenVertikal_2_Kreis(Row As Integer, objDatei As System.IO.StreamWriter)

        ' Any conversion error, such as an unreadable number, shows a message and ends only this
        ' macro; the caller goes on with the next one.
        On Error GoTo Fehler

        Dim ZellInhalt As String = ""
        Dim split_zellinhalt() As String
        Dim split_text As String
        Dim XAtext As String = ""
        Dim XA As Double
        Dim YAtext As String = ""
        Dim YA As Double
        Dim DUtext As String = ""
        Dim Durchmesser As Double
        Dim AnzBohrtext As String = ""
        Dim AnzBohrgangDbl As Double
        Dim TItext As String = ""
        Dim Radiustext As String = ""
        Dim XX As Double
        Dim AbstandLaenge As String = ""
        Dim AbstandLaengeDbl As Double
        Dim AbstandBreite As String = ""
        Dim AbstandBreiteDbl As Double
        Dim Radius As Double
        Dim Winkel As String = ""
        Dim Winkeldbl As Double
        Dim XR As String = ""
        Dim YR As String = ""
        Dim MItext As String = ""
        Dim labool As Boolean = False
        Dim mittig As Boolean = False
        Dim xrbool As Boolean = False
        Dim ObenUntenText As String = ""
        Dim xabohr As String = ""
        Dim yabohr As String = ""

        For SpaZ As Integer = 1 To Form1.DGV_MprDatei.Columns.Count - 1
            ZellInhalt = Form1.DGV_MprDatei.Rows(Row).Cells(SpaZ).Value

            '----- XA
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "XA=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                XAtext = split_text
                XA = CDbl(Replace(XAtext, ".", ","))
            End If

            '-----YA
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "YA=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                YAtext = split_text
                YA = CDbl(Replace(YAtext, ".", ","))
            End If
            '----- Zubehör
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "BM=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                ObenUntenText = split_text
            End If
            '----- Zubehör Name
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "TI=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                TItext = split_text
            End If
            '----- Zubehör Werkzeuge
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "DU=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                DUtext = split_text
                Durchmesser = CDbl(Replace(DUtext, ".", ","))
            End If

            '------ Reihen oder Kreis
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "AN=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                AnzBohrtext = split_text
                ' AN is rounded to an Integer with CInt and kept as Double; a given LA replaces
                ' this count later.
                AnzBohrgangDbl = CInt(AnzBohrtext)
            End If

            '----- A-Länge berechnen
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "LA=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                AbstandLaenge = split_text
                AbstandLaengeDbl = CDbl(Replace(AbstandLaenge, ".", ","))
                ' labool makes the count come from LA and AB instead of AN, in whatever order the
                ' cells appear.
                labool = True
            End If

            '----- Reihen-Abstand berechnen
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "AB=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                AbstandBreite = split_text
                AbstandBreiteDbl = CDbl(Replace(AbstandBreite, ".", ","))
            End If
            '----- Winkel für Rotierender Bohrer
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "WI=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                Winkel = split_text
                ' WI clears xrbool while XR or YR sets it, so whichever of these comes last in the
                ' row decides between the WI angle and the XR/YR direction.
                xrbool = False
            End If
            '----- X=ArcTan die Werte aufsplitten
            If InStr(Winkel, "ARCTAN") <> 0 Then
                Dim spaltewinkel() As String = Split(Winkel, "ARCTAN")
                Dim spaltewinkel_0 As String = Replace(spaltewinkel(0), "90*", "")
                Dim spaltewinkel_1 As String = spaltewinkel(1)
                Dim splitwert_0() As String = Split(spaltewinkel_0, ")")
                Dim splitwert_1() As String = Split(spaltewinkel_1, ")")
                Dim vor_x As String = Replace(splitwert_0(0), "(", "")
                Dim aft_x As String = Right(splitwert_0(2), Len(splitwert_0(2)) - 1)
                aft_x = Replace(aft_x, "(", "")

                Dim aft_y As String = Replace(splitwert_1(0), "(", "")
                Dim vor_y As String = Replace(splitwert_1(1), "(", "")
                vor_y = Replace(vor_y, "/", "")
                Dim decvor_x As Double = CDbl(Replace(vor_x, ".", ","))
                Dim decaft_x As Double = CDbl(Replace(aft_x, ".", ","))
                Dim decaft_y As Double = CDbl(Replace(aft_y, ".", ","))
                Dim decvor_y As Double = CDbl(Replace(vor_y, ".", ","))
                ' 90*((x>0)-(x<0)) of the formula: CInt(True) is -1, hence the order of the terms.
                Dim rotvor_y As Double = 90 * (CInt(decaft_x < 0) - CInt(decvor_x > 0))
                ' With vor_x 5 and aft_x 5 the first term is 90·(0 − (−1)) = 90. With both
                ' negative it is 90·(−1 − 0) = −90, and with vor_x > 0 and aft_x < 0 it is 0. The
                ' arctangent of aft_y/vor_y in degrees is then subtracted.
                Dim resultat_arctan As Double = rotvor_y - Math.Atan(decaft_y / decvor_y) * (180 / Math.PI)
                ' The Double is stored back as text in current-culture format and is read again
                ' where Winkeldbl is set.
                Winkel = resultat_arctan
            End If

            '----- XR
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "XR=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                XR = split_text
                xrbool = True
            End If
            '----- YR
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "YR=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                YR = split_text
                xrbool = True
            End If
            '----- M-Befehl
            If Microsoft.VisualBasic.Left(ZellInhalt, 3) = "MI=" Then
                split_zellinhalt = Split(ZellInhalt, "=")
                split_text = split_zellinhalt(1)
                split_text = Replace(split_text, Chr(34), "")
                MItext = split_text
                If MItext = "1" Then
                    mittig = True
                End If
            End If

        Next

        If ObenUntenText = "LSL" Or ObenUntenText = "SSS" Then
            DUtext = "d+2"
        End If

        Dim massy As Double = Replace(Form1.TeBo_MassY.Text, ".", ",")
        ' Only the start point is mirrored; the steps come from the flipped angle and are already
        ' in screen direction, so they are added to this y directly.
        YA = massy - YA
        '----- X=ArcTan die Werte aufsplitten
        If xrbool Then
            Dim decXR As Double = Replace(XR, ".", ",")
            Dim decYR As Double = Replace(YR, ".", ",")
            Dim xrwinkel As Double = Math.Atan(decXR / decYR) * (180 / Math.PI)
            If decYR < 0 Then
                If xrwinkel < 0 Then
                    xrwinkel = 270 + (xrwinkel * -1)
                Else
                    xrwinkel = 270 - xrwinkel
                End If
            Else
                If xrwinkel < 0 Then
                    xrwinkel = 90 + (xrwinkel * -1)
                Else
                    xrwinkel = 90 - xrwinkel
                End If

            End If

            Winkeldbl = xrwinkel
            ' As with WI, the angle becomes 360 minus itself because the Y axis is mirrored.
            Winkeldbl = 360 - Winkeldbl


        Else
            ' WI is read in degrees, so 90 becomes 270 here.
            Winkeldbl = Replace(Winkel, ".", ",")
            Winkeldbl = 360 - Winkeldbl
        End If

        ' Int(LA/|AB|)+1 counts the holes at both ends of the length: LA 64 with AB 32 gives 3,
        ' and LA 70 with AB 32 also gives 3.
        If labool Then
            If AbstandBreiteDbl < 0 Then
                AnzBohrgangDbl = Int(AbstandLaengeDbl / (AbstandBreiteDbl * -1)) + 1
            Else
                AnzBohrgangDbl = Int(AbstandLaengeDbl / (AbstandBreiteDbl)) + 1
            End If
        End If

        ' cos and sin form the step from one hole to the next in screen coordinates, scaled by the
        ' signed AB. WI 0 gives 360 and a step of (AB, 0) along +X. WI 90 gives 270 and a step of
        ' (0, −AB), which moves up on screen, toward program +Y.
        Dim cos As Double = (Math.Cos(Winkeldbl * (Math.PI / 180))) * AbstandBreiteDbl
        Dim sin As Double = (Math.Sin(Winkeldbl * (Math.PI / 180))) * AbstandBreiteDbl

        ' A single hole is drawn at XA/YA. In every branch DGV_Tempzeile is cleared and given one
        ' new row before each circle, although the circle text is built without it.
        If AnzBohrgangDbl = 1 Then
            Form1.DGV_Tempzeile.Rows.Clear()
            Form1.DGV_Tempzeile.Rows.Add()
            Radius = Durchmesser / 2
            ' CStr follows the current culture, hence the swap to a point; DU 8 gives r 4.
            Radiustext = CStr(Radius)
            Radiustext = Replace(Radiustext, ",", ".")
            xabohr = Replace(XA.ToString, ",", ".")
            yabohr = Replace(YA.ToString, ",", ".")

            '----- SVG-Zeile aufbauen
            Dim Pfad As String = "<circle cx=""" & xabohr & """ cy=""" & yabohr & """ r=""" & Radiustext & """"

            Pfad &= " fill=""#7F7F7F""/>"
            objDatei.WriteLine(Pfad)


        Else
            ' Without MI=1 the first hole is at XA/YA and each further hole is one step on; a
            ' count below 1 draws no circle.
            If Not mittig Then
                XX = XA
                For zahl As Integer = 1 To AnzBohrgangDbl
                    xabohr = CStr(XX)
                    xabohr = Replace(xabohr, ",", ".")
                    yabohr = CStr(YA)
                    yabohr = Replace(yabohr, ",", ".")
                    Form1.DGV_Tempzeile.Rows.Clear()
                    Form1.DGV_Tempzeile.Rows.Add()
                    Radius = Durchmesser / 2
                    Radiustext = CStr(Radius)
                    Radiustext = Replace(Radiustext, ",", ".")

                    '----- SVG-Zeile aufbauen
                    Dim Pfad As String = "<circle cx=""" & xabohr & """ cy=""" & yabohr & """ r=""" & Radiustext & """"

                    Pfad &= " fill=""#7F7F7F""/>"
                    objDatei.WriteLine(Pfad)

                    XX = XX + cos
                    YA = YA + sin
                Next

            Else

                ' Centring moves the first hole back by half the total span of n−1 steps: n 3, AB
                ' 32 and WI 0 give half_cos 32, so the holes sit at XA−32, XA and XA+32.
                Dim half_cos As Double = (cos / 2) * (AnzBohrgangDbl - 1)
                Dim half_sin As Double = (sin / 2) * (AnzBohrgangDbl - 1)
                XX = XA - half_cos
                YA = (YA - half_sin)

                For zahl As Integer = 1 To AnzBohrgangDbl
                    ' Anzahl Bohrungen durchlaufen
                    xabohr = CStr(XX)
                    xabohr = Replace(xabohr, ",", ".")
                    yabohr = CStr(YA)
                    yabohr = Replace(yabohr, ",", ".")
                    Form1.DGV_Tempzeile.Rows.Clear()
                    Form1.DGV_Tempzeile.Rows.Add()
                    Radius = Durchmesser / 2
                    Radiustext = CStr(Radius)
                    Radiustext = Replace(Radiustext, ",", ".")

                    '----- SVG-Zeile aufbauen
                    Dim Pfad As String = "<circle cx=""" & xabohr & """ cy=""" & yabohr & """ r=""" & Radiustext & """"

                    Pfad &= " fill=""#7F7F7F""/>"
                    objDatei.WriteLine(Pfad)

                    XX = XX + cos
                    YA = YA + sin
                Next

            End If
        End If

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)

    End Sub


    ''' <summary>
    ''' Closes the svg element opened by Svg_Kopf_schreiben, so every shape has to be written before
    ''' this call.
    ''' </summary>
    Private Sub Svg_Ende_schreiben(objDatei As System.IO.StreamWriter)
        On Error GoTo Fehler
        '====================================================
        ' SVG - Datei Ende schreiben
        '====================================================
        objDatei.WriteLine("</svg>")

        Exit Sub
Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

End Module
