Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs test code on one thread with a message loop, as the program's own UI thread, and answers
''' the modal dialogs the program opens (MsgBox, InputBox, file, print and its own dialogs) in the
''' order they were expected. The text of every message box shown is kept in Messages.
''' </summary>
Public NotInheritable Class Ui

    Private Shared uiThread As Thread
    Private Shared marshal As Control
    Private Shared ReadOnly answers As New Queue(Of Action(Of Form))
    Private Shared ReadOnly answered As New HashSet(Of Form)
    Private Shared ReadOnly unexpected As New List(Of String)
    Private Shared answerFailure As Exception
    Public Shared ReadOnly Messages As New List(Of String)

    ''' <summary>
    ''' Starts the UI thread on first use, and again after closing the main window ended its loop
    ''' with Application.Exit.
    ''' </summary>
    Private Shared Sub Start()
        If uiThread IsNot Nothing AndAlso Not uiThread.Join(100) Then Return
        Dim ready As New ManualResetEvent(False)
        uiThread = New Thread(Sub()
                                     marshal = New Control()
                                     marshal.CreateControl()
                                     Dim handle As IntPtr = marshal.Handle
                                     Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler timer.Tick, AddressOf AnswerDialogs
                                     timer.Start()
                                     ready.Set()
                                     Application.Run()
                                 End Sub) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs the test's steps on the UI thread, answering dialogs with the answers given.</summary>
    Public Shared Sub Run(ByVal steps As Action, ParamArray expected() As Action(Of Form))
        Dim failure As Exception = Nothing
        Start()
        marshal.Invoke(Sub()
                           answers.Clear()
                           unexpected.Clear()
                           Messages.Clear()
                           answerFailure = Nothing
                           For Each answer In expected
                               answers.Enqueue(answer)
                           Next
                           Try
                               steps()
                           Catch ex As Exception
                               failure = ex
                           End Try
                       End Sub)
        If answerFailure IsNot Nothing Then failure = answerFailure
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(unexpected.Count = 0, "unexpected dialog: " & String.Join(" | ", unexpected))
        Assert.True(answers.Count = 0, answers.Count & " expected dialog(s) not shown; messages: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>A fresh main window, shown, over empty calibration data.</summary>
    Public Shared Function StartMain() As SydeLix.frmMain
        SydeLix.My.MyProject.Forms.frmMain = Nothing
        SydeLix.RecalDataClass.Instance.ClearData()
        Dim main As SydeLix.frmMain = SydeLix.My.MyProject.Forms.frmMain
        main.Show()
        Return main
    End Function

    Private Shared Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Dim open As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        Dim top As Form = open.LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If top Is Nothing OrElse answered.Contains(top) Then Return
        answered.Add(top)
        AddHandler top.FormClosed, Sub() answered.Remove(top)
        Dim field As FieldInfo = top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Messages.Add(CStr(field.GetValue(top)))
        If answers.Count = 0 Then
            unexpected.Add(If(field IsNot Nothing, Messages.Last(), top.Text))
            top.Close()
        Else
            ' Posted, not called: Mono fires no timer tick while a tick runs, and the answer may open
            ' a further dialog that needs answering.
            Dim answer As Action(Of Form) = answers.Dequeue()
            marshal.BeginInvoke(Sub()
                                    Try
                                        answer(top)
                                    Catch ex As Exception
                                        answerFailure = ex
                                        top.Close()
                                    End Try
                                End Sub)
        End If
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal text As String = Nothing) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso (text Is Nothing OrElse child.Text.Replace("&", "") = text) Then Return CType(child, T)
            Dim found As T = Find(Of T)(child, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Answers a dialog by clicking its button with this text.</summary>
    Public Shared Function Click(ByVal button As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, button).PerformClick()
    End Function

    ''' <summary>Answers an InputBox or a file dialog: types the text, then clicks the button.</summary>
    Public Shared Function Type(ByVal text As String, ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   Dim box As Control = Find(Of TextBox)(f)
                   If box Is Nothing Then box = f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList)
                   box.Text = text
                   Find(Of Button)(f, button).PerformClick()
               End Sub
    End Function

    ''' <summary>Answers one of the program's own dialogs with the steps given.</summary>
    Public Shared Function Dialog(Of T As Form)(ByVal steps As Action(Of T)) As Action(Of Form)
        Return Sub(f) steps(CType(f, T))
    End Function

End Class

''' <summary>Steps an operator takes on the main window.</summary>
Public Module OperatorSteps

    ''' <summary>
    ''' The folder of the tests' files. The file dialogs open where they were last used, and Mono's
    ''' hang there at times over a folder that holds pictures, such as the system's temp folder.
    ''' </summary>
    Public ReadOnly DataFolder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "sydelix-data")).FullName

    ''' <summary>Chooses the calibration type and adds the points (applied, indicated pairs).</summary>
    Public Sub EnterPoints(ByVal main As SydeLix.frmMain, ByVal typeButton As Button, ByVal fullScale As String, ParamArray points() As Double)
        typeButton.PerformClick()
        main.txtFullScalePressure.Text = fullScale
        main.txtPressureUnit.Text = "psi"
        For i As Integer = 0 To points.Length - 1 Step 2
            main.txtApplied.Text = points(i).ToString()
            main.txtIndicated.Text = points(i + 1).ToString()
            main.btnAddDataPoint.PerformClick()
        Next
    End Sub

    ''' <summary>The full scale 100 data of the tests: errors 0.02, 0.05 and 0.08 % f.s. on a straight line.</summary>
    Public Sub EnterLine(ByVal main As SydeLix.frmMain, ByVal typeButton As Button)
        EnterPoints(main, typeButton, "100", 0, 0.02, 50, 50.05, 100, 100.08)
    End Sub

    ''' <summary>From the entered points, through the summary and this correction, to the page of new coefficients.</summary>
    Public Sub CalculationPage(ByVal main As SydeLix.frmMain, ByVal correction As Button)
        main.btnNext.PerformClick()
        correction.PerformClick()
        main.btnNext.PerformClick()
    End Sub

    Public Function Lines(ByVal box As TextBox) As String()
        Return box.Text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

End Module

''' <summary>The test classes share the UI thread, which is ended once they have all run.</summary>
<CollectionDefinition("UI")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiShutdown)
End Class

Public Class UiShutdown
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   For Each form In Application.OpenForms.Cast(Of Form)().ToList()
                       form.Dispose()
                   Next
                   Application.ExitThread()
               End Sub)
    End Sub
End Class
