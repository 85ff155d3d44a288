Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test bodies on one UI thread, answers the dialogs they open and drives controls as a user would.
''' </summary>
Friend Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly answered As New HashSet(Of Form)
    Private dialogFailure As Exception

    ''' <summary>The text of each dialog shown since Run began, in order.</summary>
    Public Shown As New List(Of String)
    ''' <summary>A test's own answer to a dialog; returns False to leave it to the default (OK, Yes).</summary>
    Public Answer As Func(Of Form, Boolean)

    Sub Run(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Pump)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Shown.Clear()
                     Answer = Nothing
                     dialogFailure = Nothing
                     Try
                         body()
                         failure = dialogFailure
                     Catch ex As Exception
                         failure = If(dialogFailure, ex)
                     Finally
                         Phone.Shutdown()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Pump()
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, AddressOf AnswerDialogs
        timer.Start()
        For Each item As Action In work.GetConsumingEnumerable()
            item()
        Next
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso answered.Add(f) Then
                Shown.Add(DialogText(f))
                f.BeginInvoke(New Action(Sub()
                                             Try
                                                 If Answer Is Nothing OrElse Not Answer(f) Then
                                                     If Not Press(f, "Yes") Then Press(f, "OK")
                                                 End If
                                             Catch ex As Exception
                                                 dialogFailure = ex
                                                 f.Close()
                                             End Try
                                         End Sub))
            End If
        Next
    End Sub

    ''' <summary>From now on a dialog of type T is answered by handle; others get the default.</summary>
    Sub OnDialog(Of T As Form)(ByVal handle As Action(Of T))
        Answer = Function(d)
                     If TypeOf d IsNot T Then Return False
                     handle(CType(d, T))
                     Return True
                 End Function
    End Sub

    ''' <summary>The caption and every text a dialog shows, the message box's own text included.</summary>
    Function DialogText(ByVal f As Form) As String
        Dim texts As New List(Of String) From {f.Text}
        Dim boxText As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If boxText IsNot Nothing Then texts.Add(CStr(boxText.GetValue(f)))
        AddTexts(f, texts)
        Return String.Join(" | ", texts)
    End Function

    Private Sub AddTexts(ByVal parent As Control, ByVal texts As List(Of String))
        For Each c As Control In parent.Controls
            If c.Text <> "" Then texts.Add(c.Text)
            AddTexts(c, texts)
        Next
    End Sub

    ''' <summary>Clicks the button of a dialog that reads caption; False when it has none.</summary>
    Function Press(ByVal f As Form, ByVal caption As String) As Boolean
        For Each b As Button In All(Of Button)(f)
            If b.Text.Replace("&", "") = caption Then
                b.PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    Function All(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(All(Of T)(c))
        Next
        Return found
    End Function

    ''' <summary>Calls a control's protected On... method, as the platform does for a user's action.</summary>
    Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        Dim m As MethodInfo = Nothing
        Dim t As Type = target.GetType()
        While m Is Nothing
            m = t.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        End While
        m.Invoke(target, New Object() {args})
    End Sub

    Sub Click(ByVal c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Picks a file in the program's file chooser, folder by folder from the root, and presses Use.</summary>
    Sub ChooseFile(ByVal d As frmFileSelect, ByVal ParamArray names() As String)
        Dim node As TreeNode = d.TreeView1.Nodes(0)
        For Each name As String In names
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
        Next
        d.TreeView1.SelectedNode = node
        d.mnuUse.PerformClick()
    End Sub

    ''' <summary>A tap at x, y of a control: the mouse button goes up there.</summary>
    Sub Tap(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>Lets the form handle its pending messages and timers.</summary>
    Sub Wait(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>A private field of the main form, such as the icon being edited.</summary>
    Function FieldOf(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function
End Module
