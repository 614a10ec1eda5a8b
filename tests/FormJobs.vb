''' <summary>
''' Drives Form1 end to end through FormRun on its UI thread, against the simulated card. Tests
''' click the form's buttons and read back its text boxes, its picture box, the message boxes
''' FormRun records and the card's frame buffer. Each test gets a new form with the demo geometry:
''' offset 160 by 120, 480 by 360 active, scale 0.8, NTSC. Unless a test changes a box, frames are
''' therefore 384 by 288. Frames arrive through a callback posted to this thread, so checks poll
''' with WaitFor; a check that something does not happen needs a half-second wait that runs out.
''' </summary>
Public Class FormJobs
    ''' <summary>
    ''' The message the form shows when the card hands back a frame of 0 by 0, which is how the stub
    ''' answers a geometry that does not fit the source.
    ''' </summary>
    Private Const Wrong_Size = "Wrong size by user's setting"

    <Fact>
    Public Sub StartReportsFourPortsAndShowsDemoGeometry()
        FormRun.Run(
            Sub(run)
                Assert.True(run.WaitFor(Function() run.Messages.Count > 0))
                Assert.Equal({"Total No. of AngeloRTV Port = 4"}, run.Messages)
                ' 160 + 480 = 640 and 120 + 360 = 480 fill NTSC's 640 by 480 exactly, so the demo
                ' crop reaches the source's right and bottom edges.
                Assert.Equal({"160", "480", "0.8", "120", "360", "0.8"},
                             {run.Text("textBox_XO"), run.Text("textBox_XA"), run.Text("textBox_XS"), run.Text("textBox_YO"), run.Text("textBox_YA"), run.Text("textBox_YS")})
                Assert.Equal("NTSC", run.Text("comboBox_format"))
                Assert.True(run.Find(Of RadioButton)("radioButton_callback").Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub SetConfigWritesDefaultsIntoEmptiedBoxes()
        FormRun.Run(
            Sub(run)
                For Each name In {"textBox_XS", "textBox_YA", "textBox_XO"}
                    run.Find(Of TextBox)(name).Text = ""
                Next
                run.Click("button_set")
                ' The boxes are listed in a different order from how they were emptied, so each
                ' default is checked against its own box.
                Assert.Equal({"1", "10", "0"}, {run.Text("textBox_XS"), run.Text("textBox_YA"), run.Text("textBox_XO")})
            End Sub)
    End Sub

    <Fact>
    Public Sub OneShotShowsTheCropScaledWithCountOne()
        FormRun.Run(
            Sub(run)
                run.Click("button_one")
                Dim picture = run.Find(Of PictureBox)("pictureBox1")
                Assert.True(run.WaitFor(Function() picture.Image IsNot Nothing))
                ' The picture box takes the frame's size: CInt(480 * 0.8) = 384 by CInt(360 * 0.8)
                ' = 288.
                Assert.Equal(New Drawing.Size(384, 288), picture.Size)
                Assert.Equal("1", run.Text("textBox_C"))
                Assert.NotEqual("", run.Text("textBox_rate"))
                ' 10 pixels of 3 bytes: a row of 30 bytes is padded to 32.
                run.Find(Of TextBox)("textBox_XA").Text = "10"
                run.Find(Of TextBox)("textBox_XS").Text = "1"
                run.Click("button_one")
                ' Width 10 has a 30-byte row with 2 padding bytes, so the frame is only shown
                ' correctly if the form steps rows by the card's stride and not by width times 3.
                Assert.True(run.WaitFor(Function() picture.Width = 10))
            End Sub)
    End Sub

    <Fact>
    Public Sub AutoTakesOneShotAfterAnother()
        FormRun.Run(
            Sub(run)
                Dim picture = run.Find(Of PictureBox)("pictureBox1")
                ' Collects each distinct Image object the picture box holds; three of them show
                ' that three separate frames arrived.
                Dim frames As New HashSet(Of Drawing.Image)
                run.Click("button_auto")
                Assert.True(run.WaitFor(Function()
                                            If picture.Image IsNot Nothing Then frames.Add(picture.Image)
                                            Return frames.Count = 3
                                        End Function))
                run.Click("button_stop")
                ' Auto mode repeats one-shot grabs, each of which resets the count, so the count
                ' stays 1 instead of adding up.
                Assert.Equal("1", run.Text("textBox_C"))
            End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousGrabCountsUntilStop()
        FormRun.Run(
            Sub(run)
                run.Click("button_continue")
                Assert.True(run.WaitFor(Function() run.Text("textBox_C") <> "" AndAlso CInt(run.Text("textBox_C")) >= 5))
                run.Click("button_stop")
                Dim count = run.Text("textBox_C")
                ' After a stop, frames already posted to this thread are dropped by the stub's
                ' capture counter, so the count must not change in the next half second.
                Assert.False(run.WaitFor(Function() run.Text("textBox_C") <> count, 0.5))
            End Sub)
    End Sub

    <Fact>
    Public Sub WrongSizeStopsTheCaptureAndSaysSo()
        FormRun.Run(
            Sub(run)
                ' A scale of 0 fails the stub's fit test, so the very first frame is 0 by 0.
                run.Find(Of TextBox)("textBox_XS").Text = "0"
                run.Click("button_continue")
                Assert.True(run.WaitFor(Function() run.Messages.Contains(Wrong_Size)))
                ' Only the port-count message and one wrong-size message may appear, which shows
                ' that the capture stopped after its first bad frame.
                Assert.False(run.WaitFor(Function() run.Messages.Count > 2, 0.5))
                Assert.Null(run.Find(Of PictureBox)("pictureBox1").Image)
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseStopsTheCapture()
        FormRun.Run(
            Sub(run)
                run.Click("button_continue")
                Assert.True(run.WaitFor(Function() run.Text("textBox_C") <> ""))
                run.Form.Close()
                ' If closing the form had left the continuous capture running, this start would
                ' answer -200; the stop below leaves port 0 idle for later tests.
                Assert.Equal(0S, Cropping.AngeloRTV.AngeloRTV_Capture_Start(0, 1))
                Cropping.AngeloRTV.AngeloRTV_Capture_Stop(0)
            End Sub)
    End Sub

    ''' <summary>
    ''' The channel reaches the card as a bit mask, and each format has its own source size: an
    ''' X_Offset + X_Active of 760 is beyond NTSC's 640 but inside PAL's 768.
    ''' </summary>
    <Fact>
    Public Sub ChannelMaskAndFormatSourceSize()
        FormRun.Run(
            Sub(run)
                Dim picture = run.Find(Of PictureBox)("pictureBox1")
                ' Index 2 reaches the card as mask 4, and Log(4, 2) = 2 is the channel that goes
                ' into red.
                run.Find(Of ComboBox)("comboBox_channel").SelectedIndex = 2
                run.Find(Of TextBox)("textBox_XA").Text = "600"
                run.Click("button_one")
                ' On NTSC, 160 + 600 = 760 is wider than 640, so this shot gives the wrong-size
                ' message rather than a picture.
                Assert.True(run.WaitFor(Function() run.Messages.Contains(Wrong_Size)))
                run.Find(Of ComboBox)("comboBox_format").SelectedIndex = 1
                run.Click("button_one")
                Assert.True(run.WaitFor(Function() picture.Image IsNot Nothing))
                ' On PAL, 760 fits within 768, and CInt(600 * 0.8) = 480 by 288 is shown.
                Assert.Equal(New Drawing.Size(480, 288), picture.Size)
                Dim address As IntPtr, width, height, length As Integer
                Cropping.AngeloRTV.AngeloRTV_Get_Frame(0, address, width, height, length)
                ' Blue and green give the source place (160, 120), red 64 times the channel.
                Assert.Equal({160, 120, 128}, {Runtime.InteropServices.Marshal.ReadByte(address), Runtime.InteropServices.Marshal.ReadByte(address, 1), Runtime.InteropServices.Marshal.ReadByte(address, 2)})
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveWritesTheFrameAsTifBmpAndJpg()
        FormRun.Run(
            Sub(run)
                Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
                ' Port 3 has had no frame: nothing is written.
                run.Find(Of ComboBox)("comboBox_port").SelectedIndex = 3
                run.Find(Of ComboBox)("comboBox_channel").SelectedIndex = 1
                run.Click("button_set")
                ' With no frame yet on port 3, AngeloRTV_Save_File answers -1 before any file is
                ' created.
                run.Save(IO.Path.Combine(folder, "None.tif"), 1)
                Assert.Empty(IO.Directory.GetFiles(folder))
                run.Click("button_one")
                Assert.True(run.WaitFor(Function() run.Text("textBox_C") = "1"))
                Dim formats = {Drawing.Imaging.ImageFormat.Tiff, Drawing.Imaging.ImageFormat.Bmp, Drawing.Imaging.ImageFormat.Jpeg}
                ' Filter indexes 1 to 3 are the dialog's TIF, BMP and JPG entries, in the same
                ' order as the formats array.
                For filter_Index = 1 To 3
                    Dim file = IO.Path.Combine(folder, "Image." & {"tif", "bmp", "jpg"}(filter_Index - 1))
                    run.Save(file, filter_Index)
                    Using saved As New Drawing.Bitmap(file)
                        Assert.Equal(formats(filter_Index - 1).Guid, saved.RawFormat.Guid)
                        Assert.Equal(New Drawing.Size(384, 288), saved.Size)
                        ' The crop's origin (160, 120) on channel 1; JPEG at quality 50 comes near.
                        Dim origin = saved.GetPixel(0, 0)
                        Dim tolerance = If(filter_Index = 3, 12, 0)
                        Assert.InRange(origin.B, 160 - tolerance, 160 + tolerance)
                        Assert.InRange(origin.G, 120 - tolerance, 120 + tolerance)
                        ' Red is 64 * 1 for channel 1, plus nothing from x or y because 160 and
                        ' 120 are both under 256.
                        Assert.InRange(origin.R, 64 - tolerance, 64 + tolerance)
                    End Using
                Next
                ' Cancel writes nothing, not even the "Image" that the dialog starts with.
                IO.Directory.SetCurrentDirectory(folder)
                run.Save(IO.Path.Combine(folder, "Cancelled.tif"), 1, "cancelButton")
                ' The current directory was set to this folder, so a stray default-named file
                ' would land here and raise the count above the three saved images.
                Assert.Equal(3, IO.Directory.GetFiles(folder).Length)
            End Sub)
    End Sub
End Class
