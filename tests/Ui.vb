Imports System.Reflection
Imports System.Threading

' The tests share the playlist file and the settings, and drive forms: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on a thread of its own, so that it gets fresh default form instances, and
''' drives the forms' events as a user would.
''' </summary>
Public Module Ui

    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         TakeDownTrayIcons()
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' A tray icon left up (with its balloon) when its thread ends takes the process down as it
    ' is finalized under Mono, so the thread's own tray icons go down with it.
    Private Sub TakeDownTrayIcons()
        For Each open As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) Not f.InvokeRequired).ToList()
            For Each tray As FieldInfo In open.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(f) f.FieldType Is GetType(NotifyIcon))
                CType(tray.GetValue(open), NotifyIcon).Visible = False
            Next
        Next
    End Sub

    ' Lets the form's timers run for the given time.
    Public Sub Pump(milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    ' Lets the timers run until the condition holds, for at most the given time.
    Public Function Until(condition As Func(Of Boolean), milliseconds As Integer) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While Not condition() AndAlso DateTime.Now < deadline
            Pump(20)
        End While
        Return condition()
    End Function

    ' Raises one of a control's events (OnClick, OnDoubleClick, ...) as the control raises it.
    Public Sub Raise(target As Object, handler As String, e As EventArgs)
        Dim method As MethodInfo = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType()}, Nothing)
        If method Is Nothing Then method = target.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        method.Invoke(target, {e})
    End Sub

    Public Sub Click(target As Object)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub PressKey(target As Control, key As Char)
        Raise(target, "OnKeyPress", New KeyPressEventArgs(key))
    End Sub

    ' Runs body and answers every message box it shows with OK after a moment, as a user would;
    ' gives their texts.
    Public Function Messages(body As Action) As List(Of String)
        Dim texts As New List(Of String)
        Using closer As New Windows.Forms.Timer With {.Interval = 300}
            AddHandler closer.Tick, Sub()
                                        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If open.GetType().Name.Contains("MessageBox") Then
                                                texts.Add(CStr(Field(open, "msgbox_text")))
                                                open.Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            body()
        End Using
        Return texts
    End Function

    ' Answers the common dialog that body opens, as a user would: types the names into a file
    ' dialog's name box, or keeps a folder dialog's preset folder, and presses its OK button.
    Public Sub AnswerDialog(dialog As CommonDialog, typed As String, body As Action)
        Using answer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub()
                                        Dim shown As Form = CType(Field(dialog, "form"), Form)
                                        If shown Is Nothing OrElse Not shown.Visible Then Return
                                        answer.Stop()
                                        If TypeOf dialog Is FileDialog Then
                                            CType(Field(dialog, "fileNameComboBox"), ComboBox).Text = typed
                                            CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                                        Else
                                            CType(Field(dialog, "okButton"), Button).PerformClick()
                                        End If
                                    End Sub
            answer.Start()
            body()
        End Using
    End Sub

    Public Function Field(target As Object, name As String) As Object
        Dim type As Type = target.GetType()
        While type IsNot Nothing
            Dim found As FieldInfo = type.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
            If found IsNot Nothing Then Return found.GetValue(target)
            type = type.BaseType
        End While
        Throw New MissingFieldException(target.GetType().Name, name)
    End Function

End Module
