Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports Read_NMR.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test body on one STA thread, where the program's forms live, and answers the modal
''' windows that the program opens while a body runs.
''' </summary>
Friend Module Ui
    Private ReadOnly Jobs As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each job In Jobs.GetConsumingEnumerable()
                                    job()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Jobs.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>A new main window, the default instance that the application framework shows.</summary>
    Function MainWindow() As Read_NMR.Form2
        MyProject.Forms.Form2 = Nothing
        Dim f = MyProject.Forms.Form2
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Runs body and, while it waits on modal windows, hands each new one to the next step.
    ''' Returns the captions of the windows answered.
    ''' </summary>
    Function Answering(ByVal body As Action, ByVal ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim captions As New List(Of String)
        Dim pending As Form = Nothing
        Dim nextStep As Integer = 0
        Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       If pending IsNot Nothing AndAlso pending.Visible Then Exit Sub
                                       Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                       If modal Is Nothing OrElse nextStep >= steps.Length Then Exit Sub
                                       pending = modal
                                       captions.Add(modal.Text)
                                       nextStep += 1
                                       steps(nextStep - 1)(modal)
                                   End Sub
            timer.Start()
            body()
        End Using
        Return captions
    End Function

    ''' <summary>File > Open as the user does it: OK in Dialog3, then the path typed in the file dialog.</summary>
    Function Open(ByVal f As Read_NMR.Form2, ByVal file As String, ByVal ParamArray more() As Action(Of Form)) As List(Of String)
        Dim steps As New List(Of Action(Of Form)) From {Sub(w) Click(w, "OK"), Sub(w) TypeFileName(w, file, "Open")}
        steps.AddRange(more)
        Return Answering(Sub() f.OpenToolStripMenuItem.PerformClick(), steps.ToArray())
    End Function

    Sub TypeFileName(ByVal w As Form, ByVal file As String, ByVal button As String)
        For Each c As Control In w.Controls
            If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList Then c.Text = file
        Next
        Click(w, button)
    End Sub

    ''' <summary>Raises a control's event (OnMouseMove, OnKeyPress, ...) as Windows Forms does.</summary>
    Sub Raise(ByVal c As Object, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    Sub Mouse(ByVal c As Control, ByVal what As String, ByVal button As MouseButtons, ByVal x As Single)
        Raise(c, "OnMouse" & what, New MouseEventArgs(button, 1, CInt(x), 100, 0))
    End Sub

    ''' <summary>
    ''' Points at column x of the plot and clicks where a user's click goes: to the child of Panel1
    ''' under the pointer.
    ''' </summary>
    Sub ClickOnPlot(ByVal f As Read_NMR.Form2, ByVal button As MouseButtons, ByVal x As Single)
        Mouse(f.PictureBox1, "Move", MouseButtons.None, x)
        Dim pointer = f.PictureBox1.PointToScreen(New Point(CInt(x), 100))
        Dim target = f.Panel1.GetChildAtPoint(f.Panel1.PointToClient(pointer))
        Dim there = target.PointToClient(pointer)
        Raise(target, "OnMouseDown", New MouseEventArgs(button, 1, there.X, there.Y, 0))
    End Sub

    ''' <summary>A value of Form2's own, such as the vertical scale Ymultexp.</summary>
    Function Field(ByVal f As Read_NMR.Form2, ByVal name As String) As Double
        Return CDbl(GetType(Read_NMR.Form2).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
    End Function

    ''' <summary>The points from first to last that the plot shows.</summary>
    Function Shown(ByVal f As Read_NMR.Form2) As Integer()
        Return {CInt(Field(f, "NInic")), CInt(Field(f, "NFin"))}
    End Function

    ''' <summary>Zooms in ten times and scrolls so that the plot starts at point first.</summary>
    Sub ZoomTo(ByVal f As Read_NMR.Form2, ByVal first As Integer)
        For i = 1 To 10
            f.Command12.PerformClick()
        Next
        f.HScrollBar1.Value = first - 1
        Raise(f.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, first - 1))
    End Sub

    ''' <summary>The pixel column where point sits in the plot as it is shown now.</summary>
    Function Column(ByVal f As Read_NMR.Form2, ByVal point As Integer) As Single
        Return CSng((point - Field(f, "NInic")) * Field(f, "NMultexp"))
    End Function

    ''' <summary>Clicks the button whose caption is text, as the user would.</summary>
    Sub Click(ByVal window As Control, ByVal text As String)
        For Each c As Control In window.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                CType(c, Button).PerformClick()
                Exit Sub
            End If
            Click(c, text)
        Next
    End Sub
End Module
