Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Checks what Form1 shows at start and what its info, language and manual links do; every test
''' after the first builds a fresh default Form1.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_MainFormIsForm1WithItsResourcesAndStartHint()
        Dim App = Global.mpr2svg.My.MyProject.Application
        Dim Flags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' OnCreateMainForm and MainForm are protected members of WindowsFormsApplicationBase, so
        ' reflection reaches them; this runs the project's startup-form choice without starting a
        ' message loop.
        GetType(WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", Flags).Invoke(App, Nothing)
        Dim Main As Global.mpr2svg.Form1 = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", Flags).GetValue(App)

        ' Assert.Same proves the main form is the My.Forms default instance, not a separate Form1.
        Assert.Same(Global.mpr2svg.My.MyProject.Forms.Form1, Main)
        Assert.NotNull(Main.Icon)
        Assert.NotNull(Main.BackgroundImage)
        Assert.NotNull(Main.Bu_Ordner_waehlen.BackgroundImage)
        Assert.All({Main.PictureBox1, Main.PictureBox2, Main.PictureBox3, Main.Pic_Handbuch}, Sub(Picture) Assert.NotNull(Picture.Image))
        Assert.Equal("Bitte Dateiordner auswählen!", Main.La_Startinfo.Text)
    End Sub

    <Fact>
    Public Sub Info_OpensAboutBoxWithVersion()
        Dim Form = NewForm1()
        Click(Form.La_Info)
        Dim About = Global.mpr2svg.My.MyProject.Forms.AboutBox1
        Try
            Assert.True(About.Visible)
            ' Only a substring is checked, so further version parts after 1.0.2 still pass.
            Assert.Contains("1.0.2", About.LabelVersion.Text)
        Finally
            About.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Language_TogglesStartHint()
        Dim Form = NewForm1()
        Click(Form.La_Sprache)
        Assert.Equal("EN", Form.La_Sprache.Text)
        Assert.Equal("Please select the file folder!", Form.La_Startinfo.Text)
        Click(Form.La_Sprache)
        Assert.Equal("DE", Form.La_Sprache.Text)
        Assert.Equal("Bitte Dateiordner auswählen!", Form.La_Startinfo.Text)
    End Sub

    <Fact>
    Public Sub Manual_WritesHelpFileToApplicationData()
        Dim Helpfile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "mpr2svg", "Helpfile.chm")
        ' Deleting the file first makes the byte comparison below prove that this click wrote it.
        If File.Exists(Helpfile) Then File.Delete(Helpfile)
        Dim Form = NewForm1()
        ' Dialogs closes or cancels any modal box the click opens, so the test cannot hang on it.
        Using New Dialogs()
            Click(Form.Pic_Handbuch)
        End Using
        Assert.Equal(Global.mpr2svg.My.Resources.Resources.Handbuch_mpr2svg, File.ReadAllBytes(Helpfile))
    End Sub

End Class
