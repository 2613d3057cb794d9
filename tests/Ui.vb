Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs Form1 as the program does, on a UI thread of its own, and answers its dialogs as a person
''' would: a timer, which keeps ticking while a dialog is modal, gives each dialog that comes up
''' the next answer in turn.
''' </summary>
Public Module Ui

    ''' <summary>
    ''' Readies the dialog, and returns what a person would then press, or Nothing while the dialog
    ''' can't take this answer. The press runs from the dialog's own message loop, so a dialog that it
    ''' brings up is answered in turn.
    ''' </summary>
    Public Delegate Function Answer(ByVal Dialog As Form) As Action

    ''' <summary>
    ''' Creates and shows Form1 (Form1_Load runs and its nag is answered with OK), hands it to
    ''' Body, then closes it. Returns the title and words of each dialog answered, the nag first.
    ''' A dialog that no answer fits is closed and fails the test, as does an answer left over.
    ''' </summary>
    Public Function Run(ByVal Body As Action(Of Form1), ByVal ParamArray Answers() As Answer) As List(Of String)
        Dim Pending As New Queue(Of Answer)({OK}.Concat(Answers))
        Dim Seen As New List(Of String)
        Dim Failure As ExceptionDispatchInfo = Nothing
        Dim UiThread As New Thread(
            Sub()
                Dim Answered As New HashSet(Of Form)
                Dim Tries = 0
                Dim Ticker As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler Ticker.Tick,
                    Sub()
                        Ticker.Stop()
                        Dim Dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(F) F.Modal AndAlso F.Visible AndAlso Not Answered.Contains(F))
                        Try
                            Dim Press = If(Dialog IsNot Nothing AndAlso Pending.Count > 0, Pending.Peek()(Dialog), Nothing)
                            If Press IsNot Nothing Then
                                Answered.Add(Dialog)
                                Seen.Add(Describe(Dialog))
                                Pending.Dequeue()
                                Tries = 0
                                Dialog.BeginInvoke(Press)
                            ElseIf Dialog IsNot Nothing Then
                                Tries += 1
                            End If
                        Catch Ex As Exception
                            Seen.Add("Unanswered " & Ex.ToString())
                            Tries = 100
                        End Try
                        ' A dialog that no answer fits within five seconds is closed, and fails the test.
                        If Tries >= 100 Then
                            Answered.Add(Dialog)
                            Seen.Add("Unanswered " & Describe(Dialog))
                            Dialog.Close()
                            Tries = 0
                        End If
                        Ticker.Start()
                    End Sub
                Dim WorkingFolder = Environment.CurrentDirectory
                Try
                    Ticker.Start()
                    Using Main As New Form1
                        Main.Show()
                        Body(Main)
                    End Using
                Catch Ex As Exception
                    Failure = ExceptionDispatchInfo.Capture(Ex)
                Finally
                    Ticker.Dispose()
                    Environment.CurrentDirectory = WorkingFolder
                End Try
            End Sub)
        UiThread.IsBackground = True
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        Assert.True(UiThread.Join(60000), "Form1 did not finish within a minute: " & String.Join(vbLf, Seen))
        If Failure IsNot Nothing Then Failure.Throw()
        Assert.DoesNotContain(Seen, Function(S) S.StartsWith("Unanswered"))
        Assert.Empty(Pending)
        Return Seen
    End Function

    Private Function Describe(ByVal Dialog As Form) As String
        Dim Message = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Words = If(Message IsNot Nothing, CStr(Message.GetValue(Dialog)), String.Join(" | ", Dialog.Controls.OfType(Of Label)().Select(Function(L) L.Text)))
        Return Dialog.Text & ": " & Words
    End Function

    ''' <summary>Presses the dialog's button of that caption.</summary>
    Public Function Press(ByVal Caption As String) As Answer
        Return Function(Dialog)
                   Dim Button = Dialog.Controls.OfType(Of Button)().FirstOrDefault(Function(B) B.Text = Caption)
                   Return If(Button Is Nothing, Nothing, New Action(AddressOf Button.PerformClick))
               End Function
    End Function

    Public ReadOnly OK As Answer = Press("OK")
    Public ReadOnly Cancel As Answer = Press("Cancel")

    ''' <summary>Closes the dialog as its window's close box does.</summary>
    Public ReadOnly Close As Answer = Function(Dialog) AddressOf Dialog.Close

    ''' <summary>Types Text into the InputBox and presses OK.</summary>
    Public Function Type(ByVal Text As String) As Answer
        Return Function(Dialog)
                   Dim Box = Dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                   If Box IsNot Nothing Then Box.Text = Text
                   Return If(Box Is Nothing, Nothing, OK(Dialog))
               End Function
    End Function

    ''' <summary>
    ''' In the open dialog, types the file's folder into the "File name:" box and presses Open, which
    ''' goes to that folder, then types the file's name and presses Open.
    ''' </summary>
    Public Function Pick(ByVal FileName As String) As Answer
        Return Function(Dialog)
                   Dim Label = Dialog.Controls.OfType(Of Label)().FirstOrDefault(Function(L) L.Text = "File name:")
                   Dim Open = Press("Open")(Dialog)
                   If Label Is Nothing Or Open Is Nothing Then Return Nothing
                   Dim Box = Dialog.Controls.OfType(Of ComboBox)().OrderBy(Function(C) Math.Abs(C.Top - Label.Top)).First()
                   Return Sub()
                              Box.Text = Path.GetDirectoryName(FileName)
                              Open()
                              Box.Text = Path.GetFileName(FileName)
                              Open()
                          End Sub
               End Function
    End Function

    ''' <summary>
    ''' Opens, in the folder browser, each folder on the way to Folder from My Computer down,
    ''' selects Folder and presses OK.
    ''' </summary>
    Public Function Browse(ByVal Folder As String) As Answer
        Return Function(Dialog)
                   Dim Tree = Dialog.Controls.OfType(Of TreeView)().FirstOrDefault()
                   If Tree Is Nothing Then Return Nothing
                   Dim Nodes = Tree.Nodes
                   Do
                       Dim Node = Nodes.Cast(Of TreeNode)().First(
                           Function(N) Nodes Is Tree.Nodes OrElse CStr(N.Tag) = "/" OrElse (Folder & "/").StartsWith(CStr(N.Tag) & "/"))
                       If CStr(Node.Tag) = Folder Then
                           Tree.SelectedNode = Node
                           Return OK(Dialog)
                       End If
                       Node.Expand()
                       Nodes = Node.Nodes
                   Loop
               End Function
    End Function

    ''' <summary>Copies the lines of a viewing form's list into Lines, then closes it.</summary>
    Public Function Look(ByVal Lines As List(Of String)) As Answer
        Return Function(Dialog)
                   Lines.AddRange(CType(Dialog, Form4).ListBox2.Items.Cast(Of String)())
                   Return Close(Dialog)
               End Function
    End Function

    ''' <summary>The lines of a list, in order: the listing shows files in the order the folder gives them.</summary>
    Public Function Lines(ByVal List As ListBox) As String()
        Return List.Items.Cast(Of String)().OrderBy(Function(L) L).ToArray()
    End Function

    ''' <summary>A press of the mouse on the form, as Windows hands it to the form.</summary>
    Public Sub MouseDown(ByVal Main As Form1)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(Main, {New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0)})
    End Sub

End Module
