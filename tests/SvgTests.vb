''' <summary>The rules of the written SVG, each checked on the text of a converted file.</summary>
Public Class SvgTests

    ''' <summary>
    ''' A 600 by 400 panel header, so every expected SVG y below is 400 minus the program's Y, e.g.
    ''' Y=20 becomes 380.
    ''' </summary>
    Private Const Panel As String = "[H|_BSX=600|_BSY=400|"

    ''' <summary>Converts one program, its lines split at "|", and returns the SVG's text.</summary>
    Private Shared Function Svg(Program As String, Optional Eckig As Boolean = False) As String
        ' The closing "!" line is appended so each test only writes the body, and the file is
        ' always named a.mpr, giving a.svg beside it.
        Dim Folder = NewFolder("a.mpr", Program.Replace("|", vbCrLf) & vbCrLf & "!" & vbCrLf)
        Dim Form = NewForm1()
        ChooseFolder(Form, Form.Bu_Ordner_waehlen, Folder)
        Click(Form.Bu_SelectAll)
        Form.ChBo_TaschenEckig.Checked = Eckig
        ' Exactly one box with the singular success text proves that one file converted and no
        ' error box appeared.
        Assert.Equal({"Datei wurde erstellt..."}, Start(Form))
        Return File.ReadAllText(Path.Combine(Folder, "a.svg"))
    End Function

    <Fact>
    Public Sub Size_FromHeaderWithDecimalElseFromPanelMacro()
        ' A decimal header size is kept in the mm width and the viewBox, while the panel rectangle
        ' is expected with width 600.
        Dim FromHeader = Svg("[H|_BSX=600.5|_BSY=400")
        Assert.Contains("width=""600.5mm"" height=""400mm""", FromHeader)
        Assert.Contains("viewBox=""0 0 600.5 400""", FromHeader)
        Assert.Contains("<rect width=""600"" height=""400"" x=""0"" y=""0""", FromHeader)

        ' With _BSY missing from the header, the size comes from macro 001's L and B instead.
        Dim FromMacro = Svg("[H|_BSX=600|[001|L=""800""|B=""500.25""")
        Assert.Contains("width=""800mm"" height=""500.25mm""", FromMacro)

        ' Without a size the error is reported and the SVG closed, so the file converts once fixed.
        Dim Folder = NewFolder("a.mpr", "[H" & vbCrLf & "!" & vbCrLf)
        Dim Form = NewForm1()
        ChooseFolder(Form, Form.Bu_Ordner_waehlen, Folder)
        Click(Form.Bu_SelectAll)
        ' This first start fails for lack of a size, and its box texts are ignored.
        Start(Form)
        File.WriteAllText(Path.Combine(Folder, "a.mpr"), Panel.Replace("|", vbCrLf) & "!" & vbCrLf)
        ' The same form converts the repaired file at once, showing the failed run left nothing
        ' that blocks a second start.
        Assert.Equal({"Datei wurde erstellt..."}, Start(Form))
        Assert.Contains("width=""600mm"" height=""400mm""", File.ReadAllText(Path.Combine(Folder, "a.svg")))
    End Sub

    <Fact>
    Public Sub Contours_OnePathPerBlockWithRelativeSegmentsAndArcFlags()
        Dim Text = Svg(Panel &
            "]1|$E0|KP |X=10|Y=20|$E1|KL |X=100|Y=20|$E2|KA |X=@10|Y=@10|R=10|DS=0|" &
            "]2|$E0|KP |X=0|Y=0|$E1|KL |X=@5|Y=@0|$E2|KA |X=50|Y=50|R=25|DS=3|" &
            "]3|$E0|KP |X=10|Y=20|$E1|KL |X=100|<100 \Kommentar\")
        ' The absolute KL stays upper case; the relative KA becomes a lower-case arc with its Y
        ' negated (+10 up is -10), and DS=0 gives large-arc 0 and sweep 1.
        Assert.Contains("<path d=""M10,380 L100,380 a10,10 0 0 1 10,-10""/>", Text)
        ' Here the relative line is lower case and the absolute arc upper case at 50,400-50; DS=3
        ' flips the flags to large-arc 1, sweep 0.
        Assert.Contains("<path d=""M0,400 l5,0 A25,25 0 1 0 50,350""/>", Text)
        ' Block 3 has no closing element, so its path ends at the next macro line.
        Assert.Contains("<path d=""M10,380 L100,380""/>", Text)
    End Sub

    <Fact>
    Public Sub Drillings_SingleRowsAnglesAndCentred()
        Dim Text = Svg(Panel &
            "<102 \BohrVert\|XA=""50""|YA=""100""|DU=""8""|AN=""1""|WI=""0""|" &
            "<102 \BohrVert\|XA=""100""|YA=""50""|DU=""5""|AN=""3""|AB=""32""|WI=""90""|" &
            "<102 \BohrVert\|XA=""300""|YA=""50""|DU=""5""|AN=""1""|LA=""64""|AB=""32""|WI=""0""|" &
            "<102 \BohrVert\|XA=""500""|YA=""200""|DU=""6""|AN=""3""|AB=""32""|WI=""0""|MI=""1""|" &
            "<102 \BohrVert\|XA=""100""|YA=""300""|DU=""10""|AN=""2""|AB=""20""|WI=""0""|XR=""-1""|YR=""0""|" &
            "<102 \BohrVert\|XA=""400""|YA=""100""|DU=""4""|AN=""2""|AB=""10""|WI=""90*(((1.5)>0)-((1.5)<0))-ARCTAN((2)/(1.5))""")
        ' The radius is half of DU, and the y is flipped: 400-100=300.
        Assert.Contains("<circle cx=""50"" cy=""300"" r=""4"" fill=""#7F7F7F""/>", Text)
        For Each Y In {"350", "318", "286"}
            ' WI=90 runs the row along program +Y, which is SVG -Y: YA 50, 82 and 114 become 350,
            ' 318 and 286.
            Assert.Contains("<circle cx=""100"" cy=""" & Y & """ r=""2.5""", Text)
        Next
        For Each X In {"300", "332", "364"}
            ' With AN=1, LA=64 over spacing AB=32 still yields three holes, 64/32+1, at 300, 332
            ' and 364.
            Assert.Contains("<circle cx=""" & X & """ cy=""350"" r=""2.5""", Text)
        Next
        For Each X In {"468", "500", "532"}
            ' MI=1 centres the three holes on XA 500, giving 500∓32.
            Assert.Contains("<circle cx=""" & X & """ cy=""200"" r=""3""", Text)
        Next
        Assert.Contains("<circle cx=""100"" cy=""100"" r=""5""", Text)
        ' The direction XR=-1, YR=0 places the second hole 20 to the left, at 80.
        Assert.Contains("<circle cx=""80"" cy=""100"" r=""5""", Text)
        Assert.Contains("<circle cx=""400"" cy=""300"" r=""2""", Text)
        ' The WI formula evaluates to 90-arctan(2/1.5) ≈ 36.87°, so AB=10 moves by cos·10=8 in X
        ' and sin·10=6 in Y: 408 and 400-106=294.
        Assert.Contains("<circle cx=""408"" cy=""294"" r=""2""", Text)
        ' 1+3+3+3+2+2 = 14 circles, so no macro produces extra holes.
        Assert.Equal(14, Text.Split({"<circle"}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub Grooves_RotatedBarOffsetByEachRkElseLine()
        Dim Text = Svg(Panel &
            "<109 \Nuten\|XA=""100""|YA=""100""|XE=""200""|YE=""100""|NB=""8""|RK=""NoWRK""|" &
            "<109 \Nuten\|XA=""100""|YA=""100""|XE=""100""|YE=""150""|NB=""8""|RK=""WRKL""|" &
            "<109 \Nuten\|XA=""300""|YA=""200""|XE=""200""|YE=""200""|NB=""6""|RK=""WRKR""|" &
            "<109 \Nuten\|XA=""10""|YA=""10""|XE=""50""|YE=""10""")
        ' The bar's width is the groove length, 100; NoWRK centres its height on the line, so y is
        ' 300-8/2=296, rotated about the start point.
        Assert.Contains("<rect width=""100"" height=""8"" x=""100"" y=""296"" transform=""rotate(0, 100, 300)"" fill=""#7F7F7F""/>", Text)
        ' Going up 50 gives rotate 270; WRKL puts the whole width NB on one side, so y is
        ' 300-8=292.
        Assert.Contains("<rect width=""50"" height=""8"" x=""100"" y=""292"" transform=""rotate(270, 100, 300)""", Text)
        ' Going left gives rotate 180, and WRKR starts the bar on the line itself, y 200.
        Assert.Contains("<rect width=""100"" height=""6"" x=""300"" y=""200"" transform=""rotate(180, 300, 200)""", Text)
        ' Without NB the groove is drawn as a plain one-unit line.
        Assert.Contains("<line x1=""10"" y1=""390"" x2=""50"" y2=""390"" stroke-width=""1"" stroke=""#000000""/>", Text)
    End Sub

    <Fact>
    Public Sub Pockets_RoundedRotatedRectangleCircleAndSquareCorners()
        Const Pockets As String = Panel &
            "<112 \Tasche\|XA=""100""|YA=""100""|LA=""40""|BR=""20""|RD=""5""|WI=""30""|" &
            "<112 \Tasche\|XA=""200""|YA=""150""|RD=""15""|WI=""0"""
        Dim Text = Svg(Pockets)
        ' The rectangle is centred on XA/YA, so x is 100-40/2=80 and y is 300-20/2=290; WI=30
        ' counter-clockwise becomes SVG rotate(330).
        Assert.Contains("<rect width=""40"" height=""20"" x=""80"" y=""290"" rx=""5"" ry=""5"" transform=""rotate(330, 100, 300)"" fill=""#7F7F7F""/>", Text)
        ' Without LA and BR the pocket is a circle with radius RD.
        Assert.Contains("<circle cx=""200"" cy=""250"" r=""15"" fill=""#7F7F7F""/>", Text)

        ' With square corners ticked, the same pocket has no rx and ry.
        Assert.Contains("<rect width=""40"" height=""20"" x=""80"" y=""290"" transform=""rotate(330, 100, 300)""", Svg(Pockets, Eckig:=True))
    End Sub

End Class
