''' <summary>
''' Runs Form1 as the program does: on a Windows Forms thread that pumps its messages,
''' shown through its own Load handler. Every message box it raises is recorded and closed.
''' </summary>
Friend Class FormRun
    Public ReadOnly Form As New Cropping.Form1()
    Public ReadOnly Messages As New List(Of String)

    ' One thread runs every job, as one program would: Mono's Windows Forms posts to the thread
    ' that first made its synchronization context.
    Private Shared ReadOnly Jobs As New Concurrent.BlockingCollection(Of Action)
    Private Shared ReadOnly Ui As Thread = Start_Ui()

    Private Shared Function Start_Ui() As Thread
        Dim ui As New Thread(AddressOf Work) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Return ui
    End Function

    Private Shared Sub Work()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        For Each job In Jobs.GetConsumingEnumerable()
            job()
        Next
    End Sub

    Public Shared Sub Run(job As Action(Of FormRun))
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Jobs.Add(Sub()
                         failure = RunHere(job)
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then
            Throw New Exception(failure.ToString(), failure)
        End If
    End Sub

    Private Shared Function RunHere(job As Action(Of FormRun)) As Exception
        Try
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

    Public Sub Click(name As String)
        Find(Of Button)(name).PerformClick()
    End Sub

    Public Function Text(name As String) As String
        Return Find(Of Control)(name).Text
    End Function

    ''' <summary>Pumps the message loop until the condition holds, for 5 seconds at most.</summary>
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function
End Class
