Imports System.Collections.Generic

''' <summary>
''' One test a job of the program, each driven as its user runs it.
''' </summary>
Public Class JobTests
    Inherits DriverTests

    <Fact>
    Public Sub StartShowsNotDetectedAndAppliesTheSavedName()
        ' StartMain runs a single DoEvents pass after Show, so everything asserted here must
        ' already be set by loading alone.
        Dim Form As frmMain = StartMain()
        Assert.Equal("Virtual God Detector", Form.Text)
        Assert.Same(Form.picNo.Image, Form.picMain.Image)
        Assert.NotNull(Form.icoMain.Icon)
        Assert.Equal("God Not Detected", Form.icoMain.Text)
        Assert.Equal(New Size(160, 120), Form.picMain.BackgroundImage.Size)

        ' The saved name only shows after Restart, which closes this form and loads a new one that
        ' reads DetectWho as it starts.
        SaveSetting(AppName, "Settings", "DetectWho", "Zeus")
        Form = Restart(Form)
        Assert.Equal("Virtual Zeus Detector", Form.Text)
    End Sub

    <Fact>
    Public Sub TestDetectsBlinksAndResets()
        Dim Form As frmMain = StartMain()
        Dim Idle As Icon = Form.icoMain.Icon
        Form.mnuTest.PerformClick()
        Assert.True(WaitFor(Function() Form.picMain.Image Is Form.picYes.Image))
        Assert.Equal("God Detected!", Form.icoMain.Text)
        Assert.Equal("&Reset", Form.mnuTest.Text)
        Dim Detected As Icon = Form.icoMain.Icon
        Assert.NotSame(Idle, Detected)
        ' The two waits together prove blinking: the icon must first leave the detected one and
        ' then come back to it, each within the default three seconds.
        Assert.True(WaitFor(Function() Form.icoMain.Icon IsNot Detected))
        Assert.True(WaitFor(Function() Form.icoMain.Icon Is Detected))

        Form.mnuTest.PerformClick()
        Assert.Same(Form.picNo.Image, Form.picMain.Image)
        Assert.Same(Idle, Form.icoMain.Icon)
        Assert.Equal("&Test", Form.mnuTest.Text)

        ' Answer comes before the click because the box is modal: its poll is a Forms timer, so it
        ' ticks in the box's own message loop and presses OK there.
        Dim Said As New List(Of String)
        Answer(Note(Said))
        Form.mnuTest.PerformClick()
        ' This click starts a fresh test that is left to finish by itself, and a message box marks
        ' its end, so the wait allows eight seconds.
        Assert.True(WaitFor(Function() Said.Count = 1, 8))
        Assert.Equal("Test Complete.", Said(0))
        Assert.Equal("God Not Detected", Form.icoMain.Text)
        Assert.Equal("&Test", Form.mnuTest.Text)
    End Sub

    <Fact>
    Public Sub HelpOpensAboutAndOkClosesIt()
        Dim Form As frmMain = StartMain()
        Dim About As Form = Nothing
        ' The responder keeps the dialog so that, once the modal show returns, the test can check
        ' its type and that OK hid it.
        Answer(Sub(Dialog)
                   About = Dialog
                   Dialog.AcceptButton.PerformClick()
               End Sub)
        Form.mnuHelp.PerformClick()
        Assert.IsType(Of frmAbout)(About)
        Assert.False(About.Visible)
    End Sub

    <Fact>
    Public Sub ChangeCaptionSetsSavesAndPrays()
        Dim Form As frmMain = StartMain()
        Dim Asked As String = Nothing
        Dim Said As New List(Of String)
        ' Responders run in order: the first reads the prompt and types the name, and the second
        ' records the message box that follows.
        Answer(Sub(Box)
                   Asked = Box.Controls.OfType(Of Label).First.Text
                   Type("Thor")(Box)
               End Sub, Note(Said))
        Form.mnuCaption.PerformClick()
        Assert.Equal("Whom do you wish to detect?", Asked)
        Assert.Equal("Virtual Thor Detector", Form.Text)
        Assert.Equal("Thor", GetSetting(AppName, "Settings", "DetectWho"))
        Assert.Contains("Please, Thor, reveal thyself", Said.Single)
    End Sub

    <Fact>
    Public Sub BuiltInBackgroundsAreShownSavedAndRestored()
        ' A name holding FSM, Lego, Drunk and Bitter is expected to reveal every hidden item and
        ' its divider when the menu pops up.
        SaveSetting(AppName, "Settings", "DetectWho", "FSM Lego Drunk Bitter")
        Dim Form As frmMain = StartMain()
        RightClick(Form)
        Assert.True(Form.mnuBackFSM.Visible And Form.mnuBackLegoGod.Visible And Form.mnuBackDBJesus.Visible And Form.HiddenDiv.Visible)

        Dim Items As MenuItem() = {Form.mnuBackDefault, Form.mnuBackFace, Form.mnuBackJesus, Form.mnuBackHand, Form.mnuBackFSM, Form.mnuBackLegoGod, Form.mnuBackDBJesus}
        ' Going from the last item to the first, with the background cleared before each click,
        ' shows that each item sets an image, saves its own index (Default 0 up to DBJesus 6) and
        ' is the only checked item.
        For Index As Integer = Items.Length - 1 To 0 Step -1
            Form.picMain.BackgroundImage = Nothing
            Items(Index).PerformClick()
            Assert.NotNull(Form.picMain.BackgroundImage)
            Assert.Equal(Index.ToString, GetSetting(AppName, "Settings", "Background"))
            Assert.Equal(1, Form.mnuBack.MenuItems.Cast(Of MenuItem).Count(Function(Item) Item.Checked))
            Assert.True(Items(Index).Checked And Items(Index).RadioCheck)
        Next

        Form.mnuBackHand.PerformClick()
        Form = Restart(Form)
        Assert.True(Form.mnuBackHand.Checked)
        Assert.False(Form.mnuBackDefault.Checked)
    End Sub

    <Fact>
    Public Sub CustomBackgroundIsScaledSavedAndReloaded()
        ' A solid red 40 by 30 picture must come back scaled to 160 by 120, with its centre pixel
        ' (80, 60) still red.
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "vgd-custom.png")
        Using Picture As New Bitmap(40, 30)
            Graphics.FromImage(Picture).Clear(Color.Red)
            Picture.Save(Path, Imaging.ImageFormat.Png)
        End Using
        Dim Form As frmMain = StartMain()
        Answer(Type(Path))
        Form.mnuBackCustom.PerformClick()
        ' A custom background saves its full path in place of an index.
        Assert.Equal(Path, GetSetting(AppName, "Settings", "Background"))
        Assert.True(Form.mnuBackCustom.Checked)
        Assert.False(Form.mnuBackDefault.Checked)
        Assert.Equal(New Size(160, 120), Form.picMain.BackgroundImage.Size)
        Assert.Equal(Color.Red.ToArgb, CType(Form.picMain.BackgroundImage, Bitmap).GetPixel(80, 60).ToArgb)

        Form = Restart(Form)
        Assert.True(Form.mnuBackCustom.Checked)
        Assert.Equal(Color.Red.ToArgb, CType(Form.picMain.BackgroundImage, Bitmap).GetPixel(80, 60).ToArgb)
    End Sub

    <Fact>
    Public Sub WindowOptionsApplyAtTheNextStart()
        Dim Form As frmMain = StartMain()
        ' Always on top applies at once, but start minimized and the moved location are only
        ' checked after mnuSave writes them and the form restarts.
        Form.mnuMin.PerformClick()
        Form.mnuAlwaysOnTop.PerformClick()
        Assert.True(Form.TopMost)
        Form.Location = New Point(123, 77)
        Form.mnuSave.PerformClick()
        Assert.Equal("Yes", GetSetting(AppName, "Settings", "StartMinimized"))

        Form = Restart(Form)
        Assert.True(WaitFor(Function() Not Form.Visible))
        Assert.Equal(New Point(123, 77), Form.Location)
        Assert.True(Form.TopMost And Form.mnuAlwaysOnTop.Checked And Form.mnuMin.Checked)
    End Sub

    <Fact>
    Public Sub ShowAndHideFollowTheMenuAndCentreOnASecondShow()
        Dim Form As frmMain = StartMain()
        ' Raise calls the protected On methods directly; the popup is raised each time because the
        ' Show or Hide caption is expected to be set as the menu opens.
        Raise(Form.picMain, "OnDoubleClick", EventArgs.Empty)
        Assert.False(Form.Visible)
        Raise(Form.mnuMain, "OnPopup", EventArgs.Empty)
        Assert.Equal("&Show Detector", Form.mnuShow.Text)

        Raise(Form.icoMain, "OnDoubleClick", EventArgs.Empty)
        Assert.True(Form.Visible)
        Raise(Form.mnuMain, "OnPopup", EventArgs.Empty)
        Assert.Equal("&Hide Detector", Form.mnuShow.Text)

        Form.mnuShow.PerformClick()
        Assert.False(Form.Visible)
        ' Moving the form to (0, 0) while it is hidden makes the centring on the next show
        ' observable.
        Form.Location = New Point(0, 0)
        Form.mnuShow.PerformClick()
        Dim Area As Rectangle = Screen.FromControl(Form).WorkingArea
        Assert.Equal(New Point(Area.Left + Area.Width \ 2 - 83, Area.Top + Area.Height \ 2 - 71), Form.Location)
    End Sub

    <Fact>
    Public Sub QuitEndsTheProgramAndItsTrayIcon()
        Dim Form As frmMain = Nothing
        ' Main runs its own message loop and blocks until the program ends, so the quit click
        ' comes from a one-shot timer ticking inside that loop; Form is captured there for the
        ' asserts after Main returns.
        Dim Quit As New Timer With {.Interval = 200}
        AddHandler Quit.Tick, Sub()
                                  Quit.Stop()
                                  Form = Application.OpenForms.OfType(Of frmMain).Single
                                  Form.mnuQuit.PerformClick()
                              End Sub
        Quit.Start()
        frmMain.Main()
        Assert.True(Form.IsDisposed)
        Assert.False(Form.icoMain.Visible)
    End Sub
End Class
