Imports System.Threading

''' <summary>
''' Runs test code on one long-lived thread with a message loop, as a program's UI thread:
''' Mono's Windows Forms keeps its windows to the thread that made them. Dialogs that the code
''' shows are answered through WinForms by <see cref="AnswerDialogs"/>.
''' </summary>
Public Module UiThread

    Private ui As Thread
    Private marshal As Control
    Private ReadOnly ready As New ManualResetEvent(False)

    Private Sub EnsureStarted()
        If ui IsNot Nothing Then Return
        ui = New Thread(Sub()
                            marshal = New Control()
                            marshal.CreateControl()
                            Dim h = marshal.Handle
                            ready.Set()
                            Application.Run()
                        End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs action on the UI thread and waits for it; its exception is rethrown here.</summary>
    Public Sub Run(ByVal action As Action)
        EnsureStarted()
        Dim err As Exception = Nothing
        marshal.Invoke(New Action(Sub()
                                      Try
                                          action()
                                      Catch ex As Exception
                                          err = ex
                                      End Try
                                  End Sub))
        If err IsNot Nothing Then Throw New Exception("on the UI thread: " & err.Message, err)
    End Sub

    ''' <summary>
    ''' While action runs on the UI thread, each modal dialog that opens (a message box or a
    ''' form shown with ShowDialog) is handed to answer, which reads it and closes it (for
    ''' example by setting DialogResult); the texts of the dialogs seen are returned in order.
    ''' </summary>
    Public Function AnswerDialogs(ByVal action As Action, ByVal answer As Func(Of Form, DialogResult)) As List(Of String)
        EnsureStarted()
        Dim seen As New List(Of String)
        Dim timer As Windows.Forms.Timer = Nothing
        Run(Sub()
                timer = New Windows.Forms.Timer()
                timer.Interval = 50
                Dim handled As New HashSet(Of Form)
                AddHandler timer.Tick, Sub()
                                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                                                   handled.Add(f)
                                                   seen.Add(DialogText(f))
                                                   f.DialogResult = answer(f)
                                               End If
                                           Next
                                       End Sub
                timer.Start()
            End Sub)
        Try
            Run(action)
        Finally
            Run(Sub() timer.Dispose())
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' The title, the message (Mono's message box draws it and keeps it in UIAMessage) and every
    ''' text of a dialog's controls, joined by " | ".
    ''' </summary>
    Public Function DialogText(ByVal f As Form) As String
        Dim parts As New List(Of String) From {f.Text}
        Dim message = f.GetType().GetProperty("UIAMessage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If message IsNot Nothing Then parts.Add(CStr(message.GetValue(f)))
        Dim walk As Action(Of Control) = Nothing
        walk = Sub(c As Control)
                   For Each child As Control In c.Controls
                       If child.Text <> "" Then parts.Add(child.Text)
                       walk(child)
                   Next
               End Sub
        walk(f)
        Return String.Join(" | ", parts)
    End Function

End Module
