''' <summary>
''' Runs Form1 as the program does: on a thread of its own with the Windows Forms message loop,
''' shown through its own Load handler. Every message box it raises is recorded and closed.
''' </summary>
Friend Class FormRun
    Public ReadOnly Form As New Cropping.Form1()
    Public ReadOnly Messages As New List(Of String)

    Public Shared Sub Run(job As Action(Of FormRun))
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub() failure = RunHere(job))
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then
            Throw New Exception(failure.ToString(), failure)
        End If
    End Sub

    Private Shared Function RunHere(job As Action(Of FormRun)) As Exception
        Try
            SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
            Dim run As New FormRun()
            Dim dismiss As New Windows.Forms.Timer() With {.Interval = 50, .Enabled = True}
            AddHandler dismiss.Tick, Sub() run.CloseMessageBoxes()
            run.Form.Show()
            job(run)
            run.Form.Close()
            dismiss.Dispose()
            Return Nothing
        Catch ex As Exception
            Return ex
        End Try
    End Function

    Private Sub CloseMessageBoxes()
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If open.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(open)))
                open.Close()
            End If
        Next
    End Sub

    Public Function Find(Of T As Control)(name As String) As T
        Return CType(Form.Controls.Find(name, True)(0), T)
    End Function

    Public Function Text(name As String) As String
        Return Find(Of Control)(name).Text
    End Function

    ''' <summary>Pumps the message loop until the condition holds, for 5 seconds at most.</summary>
    Public Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(5)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function
End Class
