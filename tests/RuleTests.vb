Imports System.Collections.Generic

''' <summary>
''' The rules and error paths that the jobs rest on, one path each.
''' </summary>
Public Class RuleTests
    Inherits DriverTests

    <Fact>
    Public Sub TitleFollowsTheNameLength()
        ' The name lengths pin the title rule: 10 letters keep both Virtual and Detector, 15
        ' letters drop Virtual, and 16 letters leave the name alone.
        SaveSetting(AppName, "Settings", "DetectWho", "Quetzalcoa")
        Dim Form As frmMain = StartMain()
        Assert.Equal("Virtual Quetzalcoa Detector", Form.Text)
        SaveSetting(AppName, "Settings", "DetectWho", "Quetzalcoatlxyz")
        Form = Restart(Form)
        Assert.Equal("Quetzalcoatlxyz Detector", Form.Text)
        SaveSetting(AppName, "Settings", "DetectWho", "Quetzalcoatlxyzw")
        Form = Restart(Form)
        Assert.Equal("Quetzalcoatlxyzw", Form.Text)
    End Sub

    <Fact>
    Public Sub HiddenBackgroundsNeedBothDrunkAndBitterUnlessChosen()
        ' Drunk alone does not reveal the hidden items; saving background 6 (DBJesus) as the
        ' chosen one shows only that item and its divider.
        SaveSetting(AppName, "Settings", "DetectWho", "Drunk God")
        Dim Form As frmMain = StartMain()
        RightClick(Form)
        Assert.False(Form.mnuBackDBJesus.Visible Or Form.mnuBackFSM.Visible Or Form.mnuBackLegoGod.Visible Or Form.HiddenDiv.Visible)

        SaveSetting(AppName, "Settings", "Background", 6)
        Form = Restart(Form)
        RightClick(Form)
        Assert.True(Form.mnuBackDBJesus.Visible And Form.HiddenDiv.Visible)
        Assert.False(Form.mnuBackFSM.Visible Or Form.mnuBackLegoGod.Visible)
    End Sub

    <Fact>
    Public Sub SavedBackgroundOutsideTheListFallsBackToTheDefault()
        ' Index 9 lies past the seven built-in items, so loading is expected to check Default,
        ' show its image and overwrite the saved value with 0.
        SaveSetting(AppName, "Settings", "Background", 9)
        Dim Form As frmMain = StartMain()
        Assert.True(Form.mnuBackDefault.Checked)
        Assert.NotNull(Form.picMain.BackgroundImage)
        Assert.Equal("0", GetSetting(AppName, "Settings", "Background"))
    End Sub

    <Fact>
    Public Sub EmptyCaptionKeepsTheName()
        SaveSetting(AppName, "Settings", "DetectWho", "Odin")
        Dim Form As frmMain = StartMain()
        Dim Said As New List(Of String)
        ' Note is queued in case a message box follows the empty answer; Said staying empty shows
        ' that none did, and DriverTests.Dispose disposes the unused poll.
        Answer(Type(""), Note(Said))
        Form.mnuCaption.PerformClick()
        Assert.Empty(Said)
        Assert.Equal("Virtual Odin Detector", Form.Text)
        Assert.Equal("Odin", GetSetting(AppName, "Settings", "DetectWho"))
    End Sub

    <Fact>
    Public Sub ChosenFileThatIsNoImageChangesNothing()
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "vgd-not-an-image.png")
        IO.File.WriteAllText(Path, "not an image")
        ' Background 3 is Hand; after the file fails to load, the shown image, the checked item
        ' and the saved index must all stay as they were.
        SaveSetting(AppName, "Settings", "Background", 3)
        Dim Form As frmMain = StartMain()
        Dim Shown As Image = Form.picMain.BackgroundImage
        Dim Said As New List(Of String)
        Answer(Type(Path), Note(Said))
        Form.mnuBackCustom.PerformClick()
        Assert.Equal("Cannot load image.", Said.Single)
        Assert.Same(Shown, Form.picMain.BackgroundImage)
        Assert.True(Form.mnuBackHand.Checked And Not Form.mnuBackCustom.Checked)
        Assert.Equal("3", GetSetting(AppName, "Settings", "Background"))
    End Sub

    <Fact>
    Public Sub SavedCustomPathThatNoLongerLoadsFallsBackAtStart()
        ' The vgd-gone folder is never created, so the saved path cannot load; the answer is
        ' queued before StartMain because the error box shows while the form loads.
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "vgd-gone", "gone.png")
        SaveSetting(AppName, "Settings", "Background", Path)
        Dim Said As New List(Of String)
        Answer(Note(Said))
        Dim Form As frmMain = StartMain()
        Assert.Equal("Cannot load """ & Path & """.", Said.Single)
        Assert.True(Form.mnuBackDefault.Checked And Not Form.mnuBackCustom.Checked)
        Assert.Equal("0", GetSetting(AppName, "Settings", "Background"))
    End Sub
End Class
