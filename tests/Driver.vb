Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives frmMain as its user does, under Mono's Windows Forms: the settings are Mono's registry
''' below HOME, which the test command points at an empty temporary folder.
''' </summary>
Module Driver
    Public Const AppName As String = "Vitual God Detector"
    Public ReadOnly Polls As New Collections.Generic.List(Of Timer)

    ''' <summary>
    ''' Creates and shows frmMain as Main does, and lets it load.
    ''' </summary>
    Function StartMain() As frmMain
        Dim Form As New frmMain
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    Function Restart(ByVal Form As frmMain) As frmMain
        Form.Close()
        Return StartMain()
    End Function

    ''' <summary>
    ''' Runs the message loop until Condition holds or Seconds pass, and returns Condition.
    ''' </summary>
    Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Double = 3) As Boolean
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do Until Condition() OrElse Now > Limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return Condition()
    End Function

    ''' <summary>
    ''' Answers the next modal forms, one responder each, in order, as a user would.
    ''' </summary>
    Sub Answer(ByVal ParamArray Responders() As Action(Of Form))
        Dim Waiting As New Collections.Generic.Queue(Of Action(Of Form))(Responders)
        Dim Answered As Form = Nothing
        Dim Poll As New Timer With {.Interval = 100}
        AddHandler Poll.Tick, Sub()
                                  Dim Modal As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.Modal AndAlso F IsNot Answered)
                                  If Modal Is Nothing Then Exit Sub
                                  Answered = Modal
                                  If Waiting.Count = 1 Then Poll.Stop()
                                  Waiting.Dequeue()(Modal)
                              End Sub
        Polls.Add(Poll)
        Poll.Start()
    End Sub

    ''' <summary>
    ''' Presses OK on a message box and keeps its text in Said (Mono's message box draws its text).
    ''' </summary>
    Function Note(ByVal Said As Collections.Generic.List(Of String)) As Action(Of Form)
        Return Sub(Box)
                   Said.Add(Box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box))
                   Box.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Types Text into the dialog's text field (a file dialog's file name) and presses its OK.
    ''' </summary>
    Function Type(ByVal Text As String) As Action(Of Form)
        Return Sub(Dialog)
                   Dialog.Controls.Cast(Of Control).First(Function(C) TypeOf C Is TextBox OrElse (TypeOf C Is ComboBox AndAlso CType(C, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList)).Text = Text
                   Dialog.AcceptButton.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Raises an event of a control, a tray icon or a menu through its On method.
    ''' </summary>
    Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, If(Args Is Nothing, Nothing, New Object() {Args}))
    End Sub

    ''' <summary>
    ''' Right-clicks the picture. Mono's menu loop runs invokes but no Forms timers, so an invoke
    ''' queued when the menu pops up closes it again.
    ''' </summary>
    Sub RightClick(ByVal Form As frmMain)
        Dim CloseMenu As EventHandler = Sub() Form.BeginInvoke(New MethodInvoker(Sub() Raise(Form.mnuMain, "Hide", Nothing)))
        AddHandler Form.mnuMain.Popup, CloseMenu
        Raise(Form.picMain, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
        RemoveHandler Form.mnuMain.Popup, CloseMenu
    End Sub
End Module

''' <summary>
''' Each test starts with no saved settings, and what it leaves open is closed after it.
''' </summary>
Public MustInherit Class DriverTests
    Implements IDisposable

    Public Sub New()
        If GetAllSettings(AppName, "Settings") IsNot Nothing Then DeleteSetting(AppName)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Polls.ForEach(Sub(Poll) Poll.Dispose())
        Polls.Clear()
        For Each Form As Form In Application.OpenForms.Cast(Of Form).ToList
            Form.Close()
        Next
    End Sub
End Class
