Public Class FormJobs
    <Fact>
    Public Sub StartReportsFourPortsAndShowsDemoGeometry()
        FormRun.Run(
            Sub(run)
                Assert.True(run.WaitFor(Function() run.Messages.Count > 0))
                Assert.Equal({"Total No. of AngeloRTV Port = 4"}, run.Messages)
                Assert.Equal({"160", "480", "0.8", "120", "360", "0.8"},
                             {run.Text("textBox_XO"), run.Text("textBox_XA"), run.Text("textBox_XS"), run.Text("textBox_YO"), run.Text("textBox_YA"), run.Text("textBox_YS")})
                Assert.Equal("NTSC", run.Text("comboBox_format"))
                Assert.True(run.Find(Of RadioButton)("radioButton_callback").Checked)
            End Sub)
    End Sub
End Class
