' Polls a flag, GodDetected, on tmrMain and, once it becomes nonzero, switches the picture, tray
' icon and test menu to the detected state, while two timers alternate the tray icon. The flag is
' raised only by the Test menu, and tmrTest later returns everything to the undetected state
' through SetToNo. Load restores the name, background, position, start-minimised and always-on-top
' options from the VB program settings store, and each menu handler writes its change back at
' once. The tray icon, the picture and the context menu show or hide the window.
Option Explicit On 
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Entry point; the form runs on a single-threaded apartment thread as Windows Forms requires,
    ''' and the application ends when this form closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmMain)
    End Sub
    ''' <summary>
    ''' DetectWho is the name entered by the user; it sets the window title and the prayer text, and
    ''' decides which hidden background items the context menu reveals.
    ''' </summary>
    Private DetectWho As String
    Private Prayer As String
    ''' <summary>
    ''' Polled by tmrMain; any nonzero value counts as detected, and SetToYes and SetToNo both put
    ''' it back to 0.
    ''' </summary>
    Private GodDetected As Byte
    ''' <summary>
    ''' Three tray icons built once in Main_Load from imgIcons: NoIcon for idle, YesIcon and
    ''' Yes2Icon as the two blink frames.
    ''' </summary>
    Private NoIcon As System.Drawing.Icon
    Private YesIcon As System.Drawing.Icon
    Private Yes2Icon As System.Drawing.Icon

    ''' <summary>
    ''' A nonzero Byte converts to True here; SetToYes clears the flag, so the switch happens once
    ''' per raise and later ticks do nothing.
    ''' </summary>
    Private Sub tmrMain_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrMain.Elapsed
        If GodDetected Then SetToYes()
    End Sub

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NoIcon = GetIconFromImage(imgIcons.Images(0))
        YesIcon = GetIconFromImage(imgIcons.Images(1))
        Yes2Icon = GetIconFromImage(imgIcons.Images(2))

        ' The icons are already built, and nothing else reads imgIcons afterwards.
        imgIcons.Dispose()

        GodDetected = 0
        picMain.Image = picNo.Image
        icoMain.Icon = NoIcon
        ' DetectWho defaults to "God" when the key is absent; SetPrayer then writes it back, so
        ' the key exists after the first run.
        DetectWho = GetSetting("Vitual God Detector", "Settings", "DetectWho", "God")
        SetPrayer()

        Dim Background As String = GetSetting("Vitual God Detector", "Settings", "Background")
        Dim BackgroundBMP As Bitmap
        Dim BackgroundLoaded As Bitmap

        ' Short values are menu indexes and longer ones file paths. For example "3" gives Val 3,
        ' image 3 and a check on mnuBackHand; an absent key yields "", which gives Val 0 and the
        ' default image; "C:\a.bmp" takes the custom branch.
        If Background.Length < 3 Then
            Try
                ' An index outside imgMain throws, and the catch falls back to image 0 and saves 0
                ' so the next start matches.
                picMain.BackgroundImage = imgMain.Images(CInt(Val(Background)))
            Catch
                picMain.BackgroundImage = imgMain.Images(0)
                SaveSetting("Vitual God Detector", "Settings", "Background", 0)
            End Try
            ' An index that fell back to image 0 above, such as 9, lands in Case Else and checks
            ' mnuBackDefault.
            Select Case Val(Background)
                Case 1
                    mnuBackFace.Checked = True
                Case 2
                    mnuBackJesus.Checked = True
                Case 3
                    mnuBackHand.Checked = True
                Case 4
                    mnuBackFSM.Checked = True
                Case 5
                    mnuBackLegoGod.Checked = True
                Case 6
                    mnuBackDBJesus.Checked = True
                Case Else
                    mnuBackDefault.Checked = True
            End Select
        Else
            mnuBackCustom.Checked = True
            Try
                ' The file is copied into a second Bitmap and the first is disposed, which
                ' releases the lock GDI+ holds on a file opened by path; a 160 by 120 thumbnail
                ' then becomes the background.
                BackgroundLoaded = New Bitmap(Background)
                BackgroundBMP = New Bitmap(BackgroundLoaded)
                BackgroundLoaded.Dispose()
                picMain.BackgroundImage = BackgroundBMP.GetThumbnailImage(160, 120, Nothing, System.IntPtr.Zero)
                BackgroundBMP.Dispose()
            Catch
                ' A path that cannot be loaded is reported, then reset to image 0 both in the
                ' store and in the menu checks.
                MessageBox.Show("Cannot load """ & Background & """" & ".", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                picMain.BackgroundImage = imgMain.Images(0)
                SaveSetting("Vitual God Detector", "Settings", "Background", 0)
                mnuBackCustom.Checked = False
                mnuBackDefault.Checked = True
            End Try
        End If

        ' Defaults are the current position, so missing keys leave the form where it is; the
        ' strings convert to Integer on assignment.
        Dim FormLeft As String = GetSetting("Vitual God Detector", "Settings", "Left", Me.Left.ToString)
        Dim FormTop As String = GetSetting("Vitual God Detector", "Settings", "Top", Me.Top.ToString)
        If FormLeft <> "" And FormTop <> "" Then
            Me.Left = FormLeft
            Me.Top = FormTop
        End If

        Dim StartMinimized As String = GetSetting("Vitual God Detector", "Settings", "StartMinimized", "")
        If StartMinimized = "Yes" Then
            mnuMin.Checked = True
            ' Tag keeps the real Top while the window sits off-screen at -999; tmrHide later hides
            ' the form and restores Top from Tag, so the window is not seen at start.
            Me.Tag = Me.Top
            Me.Top = -999
            tmrHide.Enabled = True
        End If

        Dim StartTop As String = GetSetting("Vitual God Detector", "Settings", "AlwaysOnTop", "")
        If StartTop = "Yes" Then
            Me.TopMost = True
            mnuAlwaysOnTop.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' tmrBlink and tmrBlink2 each disable themselves and enable the other, so the tray icon swaps
    ''' between Yes2Icon and YesIcon until SetToNo stops both.
    ''' </summary>
    Private Sub tmrBlink_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrBlink.Elapsed
        icoMain.Icon = Yes2Icon
        tmrBlink.Enabled = False
        tmrBlink2.Enabled = True
    End Sub
    Private Sub tmrBlink2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrBlink2.Elapsed
        icoMain.Icon = YesIcon
        tmrBlink.Enabled = True
        tmrBlink2.Enabled = False
    End Sub
    Private Sub picMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseUp
        If e.Button = MouseButtons.Right Then
            mnuBackFSM.Visible = False
            mnuBackLegoGod.Visible = False
            mnuBackDBJesus.Visible = False
            HiddenDiv.Visible = False

            ' Hidden backgrounds appear only when already selected or when DetectWho contains a
            ' keyword, compared in upper case so "fsm" matches "FSM"; HiddenDiv shows with any of
            ' them.
            If mnuBackFSM.Checked = True Or _
            DetectWho.ToUpper.IndexOf("FSM") > -1 Or _
            DetectWho.ToUpper.IndexOf("SPAGHETTI") > -1 Then
                mnuBackFSM.Visible = True
                HiddenDiv.Visible = True
            End If

            If mnuBackLegoGod.Checked = True Or _
            DetectWho.ToUpper.IndexOf("LEGO") > -1 Then
                mnuBackLegoGod.Visible = True
                HiddenDiv.Visible = True
            End If

            ' And binds tighter than Or, so this reads Checked Or (DRUNK And BITTER): both words
            ' must appear in the name.
            If mnuBackDBJesus.Checked = True Or _
            DetectWho.ToUpper.IndexOf("DRUNK") > -1 And _
            DetectWho.ToUpper.IndexOf("BITTER") > -1 Then
                mnuBackDBJesus.Visible = True
                HiddenDiv.Visible = True
            End If

            mnuBack.Enabled = False
            mnuBack.Enabled = True
            mnuMain.Show(picMain, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub mnuTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTest.Click
        ' The caption doubles as state: "&Test" means idle, and SetToYes changes it to "&Reset",
        ' which makes the next click call SetToNo.
        If mnuTest.Text = "&Test" Then
            ' tmrMain picks up the flag and calls SetToYes; tmrTest then ends the test.
            GodDetected = 1
            tmrTest.Enabled = True
        Else : SetToNo()
        End If
    End Sub

    Private Sub mnuQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        Me.Close()
    End Sub

    Private Sub mnuMain_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMain.Popup
        ' Set each time the menu opens, so the caption names the action opposite to the current
        ' visibility.
        If Me.Visible = True Then
            mnuShow.Text = "&Hide Detector"
        Else : mnuShow.Text = "&Show Detector"
        End If
    End Sub

    Private Sub mnuShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShow.Click
        If Me.Visible = True Then
            DoHide()
        Else : DoShow()
        End If
    End Sub

    Private Sub icoMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles icoMain.DoubleClick
        DoShow()
    End Sub

    Private Sub SetToYes()
        GodDetected = 0
        picMain.Image = picYes.Image
        icoMain.Icon = YesIcon
        icoMain.Text = "God Detected!"
        tmrBlink.Enabled = True
        mnuTest.Text = "&Reset"
    End Sub
    Private Sub SetToNo()
        GodDetected = 0
        picMain.Image = picNo.Image
        icoMain.Icon = NoIcon
        icoMain.Text = "God Not Detected"
        ' Both blink timers are stopped so neither can re-enable the other and bring back a
        ' detected icon.
        tmrBlink.Enabled = False
        tmrBlink2.Enabled = False
        mnuTest.Text = "&Test"
    End Sub

    Private Sub tmrTest_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrTest.Elapsed
        ' Disabled first so the test ends only once.
        tmrTest.Enabled = False
        SetToNo()
        MessageBox.Show("Test Complete.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' SetToNo runs again after the modal box closes, so any state set while the box was open
        ' is cleared too.
        SetToNo()
    End Sub

    ''' <summary>
    ''' Only the stored preference changes; it takes effect at the next start in Main_Load.
    ''' </summary>
    Private Sub mnuMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMin.Click
        If mnuMin.Checked = True Then
            mnuMin.Checked = False
            SaveSetting("Vitual God Detector", "Settings", "StartMinimized", "No")
        Else
            mnuMin.Checked = True
            SaveSetting("Vitual God Detector", "Settings", "StartMinimized", "Yes")
        End If
    End Sub

    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        ' Stored as strings and read back by Main_Load on the next start.
        SaveSetting("Vitual God Detector", "Settings", "Left", Me.Left.ToString)
        SaveSetting("Vitual God Detector", "Settings", "Top", Me.Top.ToString)
    End Sub

    Private Sub DoShow()
        Me.Visible = True
        Me.Activate()
        ' tmrRescue marks a recent show request; the first call only starts it, and
        ' tmrRescue_Elapsed turns it off again.
        If tmrRescue.Enabled = True Then
            ' A second show request within one second, while tmrRescue runs, centres the window on
            ' its screen. 83 and 71 are half of 166 by 142. For example, a 1920 by 1040 working
            ' area at 0, 0 gives Left 877 and Top 449.
            Me.Left = System.Windows.Forms.Screen.FromControl(Me).WorkingArea.Left + (System.Windows.Forms.Screen.FromControl(Me).WorkingArea.Width / 2) - 83
            Me.Top = System.Windows.Forms.Screen.FromControl(Me).WorkingArea.Top + (System.Windows.Forms.Screen.FromControl(Me).WorkingArea.Height / 2) - 71
            tmrRescue.Enabled = False
        Else : tmrRescue.Enabled = True
        End If
    End Sub

    Private Sub DoHide()
        Me.Visible = False
    End Sub

    Private Sub tmrRescue_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrRescue.Elapsed
        tmrRescue.Enabled = False
    End Sub

    Private Sub picMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMain.DoubleClick
        DoHide()
    End Sub

    Private Sub mnuAlwaysOnTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAlwaysOnTop.Click
        ' TopMost, the check mark and the stored value change together, so Main_Load restores the
        ' same state.
        If Me.TopMost = True Then
            Me.TopMost = False
            mnuAlwaysOnTop.Checked = False
            SaveSetting("Vitual God Detector", "Settings", "AlwaysOnTop", "No")
        Else
            Me.TopMost = True
            mnuAlwaysOnTop.Checked = True
            SaveSetting("Vitual God Detector", "Settings", "AlwaysOnTop", "Yes")
        End If
    End Sub

    Private Sub tmrHide_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrHide.Elapsed
        Me.Visible = False
        tmrHide.Enabled = False
        ' Tag holds the Top saved by Main_Load before the form was moved to -999.
        Me.Top = Me.Tag
    End Sub

    Function GetIconFromImage(ByVal Source As System.Drawing.Image) As System.Drawing.Icon
        ' The image must be a Bitmap or the cast throws; GetHicon creates a native icon handle
        ' that the returned Icon wraps.
        GetIconFromImage = System.Drawing.Icon.FromHandle(CType(Source, Bitmap).GetHicon)
    End Function

    Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Dim AboutForm As frmAbout = New frmAbout
        AboutForm.ShowDialog()
    End Sub

    Private Sub mnuBackCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackCustom.Click
        ' Cleared first so a cancelled dialog leaves the name empty and the handler exits
        ' unchanged.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName = "" Then Exit Sub

        Dim FilenameLoaded As Bitmap
        Dim FilenameBMP As Bitmap

        Try
            FilenameLoaded = New Bitmap(OpenFileDialog1.FileName)
            FilenameBMP = New Bitmap(FilenameLoaded)
            FilenameLoaded.Dispose()
            ' The previous background is disposed only after the new thumbnail is in place; on any
            ' load error the catch exits before the setting or the checks change.
            Dim Replaced As Image = picMain.BackgroundImage
            picMain.BackgroundImage = FilenameBMP.GetThumbnailImage(160, 120, Nothing, System.IntPtr.Zero)
            FilenameBMP.Dispose()
            Replaced.Dispose()
        Catch
            MessageBox.Show("Cannot load image.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
        SaveSetting("Vitual God Detector", "Settings", "Background", OpenFileDialog1.FileName)
        UncheckAll()
        ' sender is the clicked MenuItem, reached late-bound.
        sender.Checked = True
    End Sub

    ''' <summary>
    ''' Each built-in background item shows its imgMain entry and stores the same index, which
    ''' Main_Load reads back through the short-value branch.
    ''' </summary>
    Private Sub mnuBackDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackDefault.Click
        picMain.BackgroundImage = imgMain.Images(0)
        SaveSetting("Vitual God Detector", "Settings", "Background", 0)
        UncheckAll()
        sender.Checked = True
    End Sub

    Private Sub mnuBackFace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackFace.Click
        picMain.BackgroundImage = imgMain.Images(1)
        SaveSetting("Vitual God Detector", "Settings", "Background", 1)
        UncheckAll()
        sender.Checked = True
    End Sub

    Private Sub mnuBackJesus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackJesus.Click
        picMain.BackgroundImage = imgMain.Images(2)
        SaveSetting("Vitual God Detector", "Settings", "Background", 2)
        UncheckAll()
        sender.Checked = True
    End Sub

    Private Sub mnuBackHand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackHand.Click
        picMain.BackgroundImage = imgMain.Images(3)
        SaveSetting("Vitual God Detector", "Settings", "Background", 3)
        UncheckAll()
        sender.Checked = True
    End Sub

    Private Sub mnuBackFSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackFSM.Click
        picMain.BackgroundImage = imgMain.Images(4)
        SaveSetting("Vitual God Detector", "Settings", "Background", 4)
        UncheckAll()
        sender.Checked = True
    End Sub

    Private Sub mnuBackLegoGod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackLegoGod.Click
        picMain.BackgroundImage = imgMain.Images(5)
        SaveSetting("Vitual God Detector", "Settings", "Background", 5)
        UncheckAll()
        sender.Checked = True
    End Sub

    Private Sub mnuBackDBJesus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBackDBJesus.Click
        picMain.BackgroundImage = imgMain.Images(6)
        SaveSetting("Vitual God Detector", "Settings", "Background", 6)
        UncheckAll()
        sender.Checked = True
    End Sub

    ''' <summary>
    ''' Clears every item in mnuBack, hidden ones included, so only the item the caller then checks
    ''' stays checked.
    ''' </summary>
    Private Sub UncheckAll()
        For Each MenuItemLooped As MenuItem In mnuBack.MenuItems
            MenuItemLooped.Checked = False
        Next
    End Sub

    Private Sub mnuCaption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCaption.Click
        ' InputBox returns an empty string on Cancel, so both cancelling and clearing the box keep
        ' the current name.
        Dim DetectWhoBox As String = InputBox("Whom do you wish to detect?", Me.Text, "God")
        If DetectWhoBox = "" Then Exit Sub
        DetectWho = DetectWhoBox
        SetPrayer()
        MessageBox.Show("Your prayer now reads:" + vbCrLf & Prayer, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Saves DetectWho, builds Prayer and picks a title by name length: "God" (3 characters) gives
    ''' "Virtual God Detector", a 12-character name gives the name plus " Detector", and names over
    ''' 15 characters stand alone.
    ''' </summary>
    Sub SetPrayer()
        SaveSetting("Vitual God Detector", "Settings", "DetectWho", DetectWho)
        Prayer = "Please, " & DetectWho & ", reveal thyself by changing the GodDetected variable from 0 to 1."
        If DetectWho.Length <= 10 Then
            Me.Text = "Virtual " & DetectWho & " Detector"
        ElseIf DetectWho.Length <= 15 Then
            Me.Text = DetectWho & " Detector"
        Else : Me.Text = DetectWho
        End If
    End Sub
End Class
