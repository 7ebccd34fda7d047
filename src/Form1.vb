' Lets the user pick a folder, lists its top-level .mpr files in a checked list, and for each
' checked file loads its lines into a grid before passing the file name and an output folder to
' Svg_erzeugen. The chosen folder is kept in La_Dateipfad.Text with a trailing backslash, and
' later code builds file paths by joining strings onto it. Ordner_bearbeiten drives a run: each
' file goes through Mpr_Datei_lesen, which fills LiBo_MprDatei as a line buffer, sizes the grid
' with Spalten_erzeugen, then lets MprDaten_2_DGV copy the buffer into rows. Most procedures show
' errors in a message box, but MprDaten_2_DGV raises its error to the caller instead.
Imports System.IO
Imports System.IO.Directory
Imports System.Text

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo Fehler

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub Bu_Ordner_waehlen_Click(sender As Object, e As EventArgs) Handles Bu_Ordner_waehlen.Click
        On Error GoTo Fehler

        With FolderBrowserDialog1
            .ShowNewFolderButton = False
            .Description = "Ordner wählen..."
            .SelectedPath = "Y:\_TopSolid"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The trailing backslash matters because Mpr_Datei_lesen builds the file path as
                ' folder plus name with no separator.
                La_Dateipfad.Text = .SelectedPath & "\"
                La_Startinfo.Visible = False
                LiBoChe_DateiListe.Visible = True
                Bu_SelectAll.Visible = True
                Bu_Start.Visible = True
                ChBo_InZielordner.Visible = True
            End If
        End With

        ' This runs even when the dialog is cancelled, so the list is then rebuilt from whatever
        ' path La_Dateipfad already held.
        DateiListeErstellen()

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub DateiListeErstellen()
        On Error GoTo Fehler

        LiBoChe_DateiListe.Items.Clear()
        Dim Dateiordner As String = La_Dateipfad.Text

        If Exists(Dateiordner) Then

            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Dateiordner, FileIO.SearchOption.SearchTopLevelOnly, "*.mpr")
                Dim Inhalt As String = File.ReadAllText(foundFile, Encoding.Default)
                ' The last element of the split is the bare file name. For example, "Y:\a\b.mpr"
                ' gives "b.mpr", so the list shows names only.
                Dim Pfad() As String = Split(foundFile, Path.DirectorySeparatorChar, , CompareMethod.Binary)
                Dim Datei As String = Pfad(UBound(Pfad))
                LiBoChe_DateiListe.Items.Add(Datei)
            Next

        End If

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub Ordner_bearbeiten()
        On Error GoTo Fehler

        Dim Dateiordner As String = La_Dateipfad.Text
        Dim teil, ges As Double

        ' Bu_Start_Click only calls this with at least one checked item, so the count is never
        ' zero here. With 4 files each share is 25, and the bar ends at 100.
        teil = 100 / LiBoChe_DateiListe.CheckedItems.Count
        ProgressBar1.Value = teil
        ' DoEvents lets the bar repaint, because the loop runs on the UI thread.
        Application.DoEvents()
        For Each Datei As String In LiBoChe_DateiListe.CheckedItems

            ' Errors in a single file are shown inside Mpr_Datei_lesen, so the loop goes on with
            ' the next file.
            Mpr_Datei_lesen(Dateiordner, Datei)

            ges += teil

            ProgressBar1.Value = ges
            Application.DoEvents()
        Next

        ProgressBar1.Value = 0
        Application.DoEvents()

        If LiBoChe_DateiListe.CheckedItems.Count = 1 Then
            MsgBox("Datei wurde erstellt...", MsgBoxStyle.Information, "Datei")
        Else
            MsgBox(LiBoChe_DateiListe.CheckedItems.Count & " Dateien wurden erstellt...", MsgBoxStyle.Information, "Dateien")
        End If

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub Mpr_Datei_lesen(ByVal Dateiordner As String, ByVal Datei As String)
        On Error GoTo Fehler

        Dim Dateipfad As String
        Dim Maximal_Spalten_Anzahl, Aktuelle_Spalte As Integer
        Dim Zeile As String

        ' All buffers and grids are emptied first, so nothing from the previous file carries over
        ' into this one.
        LiBo_MprDatei.Items.Clear()
        DGV_MprDatei.Rows.Clear()
        DGV_MprDatei.Columns.Clear()

        DGV_Tempzeile.Rows.Clear()
        DGV_Tempzeile.Columns.Clear()

        Dateipfad = Dateiordner & Datei
        La_Dateiname.Text = Datei

        If File.Exists(Dateipfad) Then
            Dim Datenstrom As New StreamReader(Dateipfad, Encoding.ASCII)
            ' Each line starting with "[", "]", "<", "$" or "!" opens a section. The counter holds
            ' the lines since the previous such line, including this one. Example: a header, three
            ' lines, then a header gives 4. The largest value sizes the grid columns, and the lines
            ' after the last section line are counted after the loop.
            Do Until Datenstrom.Peek = -1
                Aktuelle_Spalte += 1
                Zeile = Datenstrom.ReadLine
                Dim Abschnitt As String
                Abschnitt = Microsoft.VisualBasic.Left(Zeile, 1)
                Select Case Abschnitt
                    Case "[", "]", "<", "$", "!"

                        If Aktuelle_Spalte > Maximal_Spalten_Anzahl Then _
                            Maximal_Spalten_Anzahl = Aktuelle_Spalte

                        Aktuelle_Spalte = 0

                End Select

                LiBo_MprDatei.Items.Add(Zeile)
            Loop
            If Aktuelle_Spalte > Maximal_Spalten_Anzahl Then Maximal_Spalten_Anzahl = Aktuelle_Spalte
            Datenstrom.Close()
        End If

        ' If the file is missing, the count stays 0, and six empty columns are still created.
        Spalten_erzeugen(Maximal_Spalten_Anzahl)
        MprDaten_2_DGV()

        ' DGV_Tempzeile gets one blank row only after Spalten_erzeugen has given it columns.
        DGV_Tempzeile.Rows.Add()

        ' The checkbox decides the output folder: either the chosen target folder or the source
        ' folder.
        If ChBo_InZielordner.Checked Then
            Call Svg_erzeugen(La_Zielordner.Text, Datei)
        Else
            Call Svg_erzeugen(Dateiordner, Datei)
        End If


        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub MprDaten_2_DGV()
        On Error GoTo Fehler

        Dim Zeile As String
        ' Starts at -1 so the first section line creates row 0. The file must begin with a section
        ' line; otherwise row -1 is addressed, and the error goes to the caller, which reports it
        ' and skips the SVG.
        Dim Zeilen_Nummer As Integer = -1
        Dim Aktuelle_Spalte As Integer

        For i = 0 To LiBo_MprDatei.Items.Count - 1
            Aktuelle_Spalte += 1
            Zeile = LiBo_MprDatei.Items(i)
            Select Case Microsoft.VisualBasic.Left(Zeile, 1)
                Case "[", "]", "<", "$", "!"
                    Zeilen_Nummer += 1
                    ' The section line goes into column 1, and the lines that follow go into 2, 3
                    ' and so on. Column 0 stays empty.
                    Aktuelle_Spalte = 1
                    DGV_MprDatei.Rows.Add()

            End Select

            DGV_MprDatei.Rows(Zeilen_Nummer).Cells(Aktuelle_Spalte).Value = Zeile
        Next

        Exit Sub

Fehler:
        ' Raising the error again sends it to Mpr_Datei_lesen's handler, which skips the steps
        ' after this call.
        Err.Raise(Err.Number, Err.Source, Err.Description)
    End Sub

    Private Sub Spalten_erzeugen(ByVal Spalten As Integer)
        On Error GoTo Fehler

        DGV_MprDatei.Rows.Clear()

        ' This creates Spalten + 6 columns, numbered 0 to Spalten + 5. A section of a header and k
        ' lines needs columns up to k + 1, and the extra five cover the last section, which is
        ' counted without its header.
        For i = 0 To Spalten + 5
            ' Both grids get the same set of columns. Each column is named "clm" plus its index,
            ' with the index as the header text.
            DGV_MprDatei.Columns.Add("clm" & i, i)
            DGV_Tempzeile.Columns.Add("clm" & i, i)
        Next

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub ChBo_InZielordner_CheckedChanged(sender As Object, e As EventArgs) Handles ChBo_InZielordner.CheckedChanged
        On Error GoTo Fehler

        ' The target folder controls are shown only while the checkbox is on.
        If ChBo_InZielordner.Checked = True Then
            La_Zielordner.Visible = True
            Bu_Zielordner.Visible = True
            La_Ziel.Visible = True
        Else
            La_Zielordner.Visible = False
            Bu_Zielordner.Visible = False
            La_Ziel.Visible = False
        End If

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub Bu_Zielordner_Click(sender As Object, e As EventArgs) Handles Bu_Zielordner.Click
        On Error GoTo Fehler

        With FolderBrowserDialog1
            .ShowNewFolderButton = True
            .Description = "Zielordner wählen..."
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                La_Zielordner.Text = .SelectedPath & "\"
            Else
                ' A cancelled dialog clears the target, so Bu_Start_Click's existence check then
                ' stops the run.
                La_Zielordner.Text = ""
            End If
        End With


        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub

    Private Sub Bu_SelectAll_Click(sender As Object, e As EventArgs) Handles Bu_SelectAll.Click
        ' The button caption also serves as the toggle state, so the action depends on the text it
        ' currently shows.
        If Bu_SelectAll.Text = "Alle auswählen" Then

            For i As Integer = 0 To LiBoChe_DateiListe.Items.Count - 1
                LiBoChe_DateiListe.SetItemChecked(i, True)
            Next
            Bu_SelectAll.Text = "Alle abwählen"
        Else
            For i As Integer = 0 To LiBoChe_DateiListe.Items.Count - 1
                LiBoChe_DateiListe.SetItemChecked(i, False)
                Bu_SelectAll.Text = "Alle auswählen"
            Next

        End If

    End Sub

    Private Sub Bu_Start_Click(sender As Object, e As EventArgs) Handles Bu_Start.Click
        If ChBo_InZielordner.Checked Then
            ' This check applies only when output goes to a separate target folder.
            If Not Directory.Exists(La_Zielordner.Text) Then
                MsgBox("Es wurde kein Zielordner angegeben...", MsgBoxStyle.Information, "Zielordner")
                Exit Sub
            End If
        End If

        If LiBoChe_DateiListe.CheckedItems.Count > 0 Then
            Call Ordner_bearbeiten()
        Else
            MsgBox("Es wurde noch keine Datei ausgewählt...", MsgBoxStyle.Information, "Auswahl")
        End If
    End Sub

    Private Sub La_Info_Click(sender As Object, e As EventArgs) Handles La_Info.Click
        AboutBox1.Show()
    End Sub

    Private Sub La_Sprache_Click(sender As Object, e As EventArgs) Handles La_Sprache.Click
        ' Only the label and the start info text switch language here.
        If La_Sprache.Text = "DE" Then
            La_Sprache.Text = "EN"
            La_Startinfo.Text = My.Resources.ResourceEN.strStartinfo
        Else
            La_Sprache.Text = "DE"
            La_Startinfo.Text = My.Resources.ResourceDE.strStartinfo
        End If

    End Sub

    Private Sub Pic_Handbuch_Click(sender As Object, e As EventArgs) Handles Pic_Handbuch.Click
        On Error GoTo Fehler

        Dim Anwendungsdaten As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        ' Returns the folder for the manual under the user's application data, and creates it if
        ' it is missing.
        Dim Ablageort As String = Anwendungsdaten & "\mpr2svg"

        If Not Directory.Exists(Ablageort) Then
            Directory.CreateDirectory(Ablageort)
        End If

        ' FileMode.Create overwrites any earlier copy, so each click writes the embedded manual
        ' fresh.
        Dim Writer As New BinaryWriter(New FileStream(Ablageort & "\Helpfile.chm", FileMode.Create))
        Writer.Write(My.Resources.Handbuch_mpr2svg)
        Writer.Close()
        ' Process.Start opens the file with the program that the system associates with .chm
        ' files.
        Process.Start(Ablageort & "\Helpfile.chm")

        Exit Sub

Fehler:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Fehler " & Err.Number)
    End Sub
End Class
