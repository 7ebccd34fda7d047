Imports System.Reflection

''' <summary>
''' Answers the modal boxes that the code under test opens. A WinForms timer on the test's thread
''' ticks inside the box's own message loop: a message box is closed and its text kept, any other
''' modal dialog is handed to the answer (without one it is cancelled).
''' </summary>
Friend NotInheritable Class Dialogs
    Implements IDisposable

    Private ReadOnly Timer As New Timer With {.Interval = 50}
    Private ReadOnly Answer As Action(Of Form)
    Friend ReadOnly Texts As New List(Of String)

    Friend Sub New(Optional answer As Action(Of Form) = Nothing)
        Me.Answer = answer
        AddHandler Timer.Tick, AddressOf Tick
        Timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each Box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not Box.Modal Then Continue For
            Dim Text = Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If Text IsNot Nothing Then
                Texts.Add(Text.GetValue(Box))
                Box.Close()
            ElseIf Answer IsNot Nothing Then
                Answer(Box)
            Else
                Box.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
    End Sub

End Class

Friend Module Ui

    ''' <summary>A new Form1 as the program's default instance, the one that SVG_Export reads.</summary>
    Friend Function NewForm1() As Global.mpr2svg.Form1
        Global.mpr2svg.My.MyProject.Forms.Form1 = Nothing
        Global.mpr2svg.My.MyProject.Forms.Form1.Show()
        Return Global.mpr2svg.My.MyProject.Forms.Form1
    End Function

    ''' <summary>A new empty folder, with the files given as name and text pairs.</summary>
    Friend Function NewFolder(ParamArray NamesAndTexts As String()) As String
        Dim Folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        For i = 0 To NamesAndTexts.Length - 1 Step 2
            File.WriteAllText(Path.Combine(Folder, NamesAndTexts(i)), NamesAndTexts(i + 1))
        Next
        Return Folder
    End Function

    ''' <summary>Clicks a button whose folder dialog is answered with OK for the folder given.</summary>
    Friend Sub ChooseFolder(Form As Global.mpr2svg.Form1, Button As Button, Folder As String)
        Using New Dialogs(Sub(Box)
                              Form.FolderBrowserDialog1.SelectedPath = Folder
                              Box.DialogResult = DialogResult.OK
                          End Sub)
            Click(Button)
        End Using
    End Sub

    ''' <summary>Clicks the start button and returns the texts of the boxes it opened.</summary>
    Friend Function Start(Form As Global.mpr2svg.Form1) As List(Of String)
        Using Boxes As New Dialogs()
            Click(Form.Bu_Start)
            Return Boxes.Texts
        End Using
    End Function

    ''' <summary>Raises a control's Click event as a mouse click does.</summary>
    Friend Sub Click(Control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Control, {EventArgs.Empty})
    End Sub

End Module
