''' <summary>
''' Drives Form1's conversion workflow through its buttons: a chosen source folder lists its .mpr
''' files, select-all ticks them, the target-folder box shows its controls, and start writes one SVG
''' per ticked file beside the source or into the target, reporting a count or a refusal in a
''' message box. Each test builds a fresh default Form1 and its own temporary folders.
''' </summary>
Public Class WorkflowTests

    ''' <summary>
    ''' The smallest program here that converts: a header with a panel size and the closing "!"
    ''' line.
    ''' </summary>
    Private Const Mpr As String = "[H" & vbCrLf & "_BSX=600" & vbCrLf & "_BSY=400" & vbCrLf & "!" & vbCrLf

    <Fact>
    Public Sub FileList_ListsTheMprFileNames()
        Dim Folder = NewFolder("a.mpr", Mpr, "b.mpr", Mpr, "c.txt", "")
        Dim Form = NewForm1()
        ChooseFolder(Form, Form.Bu_Ordner_waehlen, Folder)

        ' The names are sorted because listing order is not asserted; c.txt must be left out.
        Assert.Equal({"a.mpr", "b.mpr"}, Form.LiBoChe_DateiListe.Items.Cast(Of String).OrderBy(Function(Name) Name))
        Assert.False(Form.La_Startinfo.Visible)
        Assert.True(Form.LiBoChe_DateiListe.Visible And Form.Bu_SelectAll.Visible And Form.Bu_Start.Visible And Form.ChBo_InZielordner.Visible)
    End Sub

    <Fact>
    Public Sub SelectAll_TicksAndClearsEveryFile()
        Dim Form = NewForm1()
        ChooseFolder(Form, Form.Bu_Ordner_waehlen, NewFolder("a.mpr", Mpr, "b.mpr", Mpr))

        Click(Form.Bu_SelectAll)
        Assert.Equal(2, Form.LiBoChe_DateiListe.CheckedItems.Count)
        Assert.Equal("Alle abwählen", Form.Bu_SelectAll.Text)
        Click(Form.Bu_SelectAll)
        Assert.Equal(0, Form.LiBoChe_DateiListe.CheckedItems.Count)
        Assert.Equal("Alle auswählen", Form.Bu_SelectAll.Text)
    End Sub

    <Fact>
    Public Sub TargetFolder_BoxShowsControlsAndButtonPicksOrClears()
        Dim Form = NewForm1()
        Form.ChBo_InZielordner.Checked = True
        Assert.True(Form.La_Zielordner.Visible And Form.Bu_Zielordner.Visible And Form.La_Ziel.Visible)

        Dim Target = NewFolder()
        ChooseFolder(Form, Form.Bu_Zielordner, Target)
        ' The chosen path is shown with a trailing backslash.
        Assert.Equal(Target & "\", Form.La_Zielordner.Text)
        Using New Dialogs()
            Click(Form.Bu_Zielordner)
        End Using
        ' Cancelling the dialog, the Dialogs default, clears the target rather than keeping the
        ' old one.
        Assert.Equal("", Form.La_Zielordner.Text)

        Form.ChBo_InZielordner.Checked = False
        Assert.False(Form.La_Zielordner.Visible Or Form.Bu_Zielordner.Visible Or Form.La_Ziel.Visible)
    End Sub

    <Fact>
    Public Sub Convert_WritesSvgBesideEachFileOrIntoTheTargetFolder()
        Dim Folder = NewFolder("a.mpr", Mpr, "b.mpr", Mpr)
        Dim Form = NewForm1()
        ChooseFolder(Form, Form.Bu_Ordner_waehlen, Folder)
        Click(Form.Bu_SelectAll)

        ' Two files give the plural message with the count; one file gives the singular text.
        Assert.Equal({"2 Dateien wurden erstellt..."}, Start(Form))
        Assert.True(File.Exists(Path.Combine(Folder, "a.svg")) And File.Exists(Path.Combine(Folder, "b.svg")))

        Dim Target = NewFolder()
        Form.ChBo_InZielordner.Checked = True
        ChooseFolder(Form, Form.Bu_Zielordner, Target)
        ' Only the first entry stays ticked, so one SVG lands in Target, and the two from the
        ' first run stay beside the sources.
        Form.LiBoChe_DateiListe.SetItemChecked(1, False)
        Assert.Equal({"Datei wurde erstellt..."}, Start(Form))
        Assert.Single(Directory.GetFiles(Target, "*.svg"))
        Assert.Equal(2, Directory.GetFiles(Folder, "*.svg").Length)
    End Sub

    <Fact>
    Public Sub Start_RefusesWithoutFileOrTargetFolder()
        Dim Folder = NewFolder("a.mpr", Mpr)
        Dim Form = NewForm1()
        ChooseFolder(Form, Form.Bu_Ordner_waehlen, Folder)
        Assert.Equal({"Es wurde noch keine Datei ausgewählt..."}, Start(Form))

        Click(Form.Bu_SelectAll)
        Form.ChBo_InZielordner.Checked = True
        ' Even with files ticked, an empty target blocks the start, and neither refusal writes an
        ' SVG.
        Assert.Equal({"Es wurde kein Zielordner angegeben..."}, Start(Form))
        Assert.Empty(Directory.GetFiles(Folder, "*.svg"))
    End Sub

End Class
