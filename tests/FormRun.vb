''' <summary>
''' Runs Form1 as the program does: on a Windows Forms thread that pumps its messages,
''' shown through its own Load handler. Every message box it raises is recorded and closed.
''' </summary>
Friend Class FormRun
    Public ReadOnly Form As New Cropping.Form1()
    Public ReadOnly Messages As New List(Of String)
    ' What to do with the next save dialog that opens.
    Private Answer_Dialog As Action(Of FileDialog)

    ' One thread runs every job, as one program would: Mono's Windows Forms posts to the thread
    ' that first made its synchronization context.
    Private Shared ReadOnly Jobs As New Concurrent.BlockingCollection(Of Action)

    Shared Sub New()
        Dim ui As New Thread(AddressOf Work) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
    End Sub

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
            AddHandler dismiss.Tick, Sub() run.Answer_Dialogs()
            run.Form.Show()
            job(run)
            run.Form.Close()
            dismiss.Dispose()
            Return Nothing
        Catch ex As Exception
            Return ex
        End Try
    End Function

    Private Sub Answer_Dialogs()
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If open.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(open.GetType().GetField("msgbox_text", Private_Member).GetValue(open)))
                open.Close()
            ElseIf open.GetType().Name = "DialogForm" AndAlso Answer_Dialog IsNot Nothing Then
                Dim answer = Answer_Dialog
                Answer_Dialog = Nothing
                answer(CType(GetType(Cropping.Form1).GetProperty("saveFileDialog1", Private_Member).GetValue(Form), FileDialog))
            End If
        Next
    End Sub

    Private Const Private_Member = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>Clicks Save and answers its dialog with this file and file type and the button given, as a user would.</summary>
    Public Sub Save(file As String, filter_Index As Integer, Optional button As String = "openSaveButton")
        Answer_Dialog = Sub(dialog)
                            Dim field = Function(name As String) dialog.GetType().BaseType.GetField(name, Private_Member).GetValue(dialog)
                            CType(field("fileTypeComboBox"), ComboBox).SelectedIndex = filter_Index - 1
                            CType(field("fileNameComboBox"), ComboBox).Text = file
                            CType(field(button), Button).PerformClick()
                        End Sub
        Click("button_save")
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
