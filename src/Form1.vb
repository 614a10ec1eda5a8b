' Sets up a video capture driver from the form's controls, starts single, timed or continuous
' capture, and shows each frame in a picture box with a running count, rate and interval. Every
' start button first runs button_set_Click, which stops all ports, resets the count and reinstalls
' CallBackProc with the chosen format, geometry and channel. The driver invokes CallBackProc,
' which wraps the frame buffer in a Bitmap and uses SendMessage to hand it to DefWndProc, where
' the controls are updated. Closing the form detaches the callback before stopping and closing
' every port.
Imports System
Imports System.Drawing
Imports System.Linq
Imports System.Xml.Linq
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits Form
    ' level assignment
    ' - for support multi-port of AngeloRTV hardware
    Private Const Max_Port As Integer = 16

    ' Mandatory: class variable
    Private bmp As Bitmap     ' for catching the frame from AngeloRTV.dll.
    ''' <summary>
    ''' Kept in a field so the delegate stays reachable for as long as the driver may call it; a
    ''' delegate held only by native code can be collected.
    ''' </summary>
    Private mycallback As AngeloRTV.CallBack

    ''' <summary>
    ''' Captured in Form1_Load so CallBackProc can send messages to this window without reading the
    ''' Handle property.
    ''' </summary>
    Private m_handle As IntPtr

    Private PortNo As Short = 0
    Private Channel As Short

    Private Status As Integer

    Private m_width As Integer
    Private m_height As Integer

    Private Video_Format As Byte
    Private Color_Format As Byte
    ''' <summary>
    ''' Used both as the color format given to the driver and in the stride, matching the 24-bit
    ''' pixel format of the Bitmap.
    ''' </summary>
    Private Byte_Pixel As Byte = 3

    ''' <summary>
    ''' Counts every callback, including those that return early, and is reset by button_set_Click.
    ''' </summary>
    Private Int_Count As UInteger = 0

    ''' <summary>
    ''' Counter ticks per second; Cur and Pre are counter readings at the current and previous
    ''' frame.
    ''' </summary>
    Private Clock As Double
    Private Cur As Double
    Private Pre As Double

    ''' <summary>
    ''' These are WM_USER and WM_USER+1.
    ''' </summary>
    Private Const WM_Bmp As Integer = &H400
    Private Const WM_StopCapture As Integer = &H401

    <DllImport("kernel32.dll")> _
    Public Shared Function QueryPerformanceCounter(ByRef x As Double) As Short

    End Function
    <DllImport("kernel32.dll")> _
    Public Shared Function QueryPerformanceFrequency(ByRef x As Double) As Short

    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SendMessage(hWnd As IntPtr, Msg As UInteger, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Messages sent with SendMessage that the form does not handle itself arrive here. Rate is
    ''' ticks per second over ticks elapsed, giving frames per second, and interval is its inverse
    ''' in seconds.
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case WM_Bmp
                textBox_C.Text = Int_Count.ToString()
                textBox_rate.Text = (Clock / (Cur - Pre)).ToString()
                textBox_interval.Text = ((Cur - Pre) / Clock).ToString()
                pictureBox1.Image = bmp
                pictureBox1.Width = bmp.Width
                pictureBox1.Height = bmp.Height
            ' Sent by CallBackProc when the frame size is not positive; this uses the PortNo
            ' field, not the callback's port.
            Case WM_StopCapture
                AngeloRTV.AngeloRTV_Capture_Stop(PortNo)
                timer1.Enabled = False
            Case Else
                MyBase.DefWndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' The PortNo parameter hides the field, so every driver call here uses the port the driver
    ''' passed in.
    ''' </summary>
    Public Sub CallBackProc(BufferAddress As IntPtr, PortNo As Short)
        Dim address = IntPtr.Zero
        Dim l As Integer = 0
        Dim Int_Status As Integer = 0

        Int_Count += 1

        AngeloRTV.AngeloRTV_Get_Int_Status(PortNo, Int_Status)
        AngeloRTV.AngeloRTV_Get_Frame(PortNo, address, m_width, m_height, l)

        ' status == 1 meaning image is under processing
        If (Int_Status And 1) = 1 Then
            Return
        End If
        ' Stops before any Bitmap is built, since a zero or negative size cannot describe an
        ' image.
        If m_width <= 0 Or m_height <= 0 Then
            SendMessage(m_handle, WM_StopCapture, IntPtr.Zero, IntPtr.Zero)
            MessageBox.Show("Wrong size by user's setting")
            Return
        End If
        ' Set to 1 here and reset to 0 by button_one_Click before each single capture.
        AngeloRTV.AngeloRTV_Set_GPIO_Sts(PortNo, 1)
        QueryPerformanceCounter(Cur)
        ' The Bitmap wraps the driver buffer in place, so the buffer must stay valid while the
        ' image is shown. Its rows are padded to a multiple of 4 bytes, as GDI+ requires: with 3
        ' bytes per pixel, a width of 640 gives a stride of 1920 and a width of 10 one of 32.
        Dim shown As Bitmap = bmp
        bmp = New Bitmap(m_width, m_height, ((m_width * Byte_Pixel + 3) \ 4) * 4, Imaging.PixelFormat.Format24bppRgb, BufferAddress)
        ' SendMessage waits until DefWndProc has handled the message. So Pre is updated only
        ' after the rate and interval for this frame have been shown, and the frame shown
        ' before is no longer in the picture box when it is disposed.
        SendMessage(m_handle, WM_Bmp, IntPtr.Zero, IntPtr.Zero)
        Pre = Cur
        If shown IsNot Nothing Then shown.Dispose()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mycallback = New AngeloRTV.CallBack(AddressOf CallBackProc)
        m_handle = Handle() ' get the current handle and post message back
        QueryPerformanceFrequency(Clock)
        comboBox_port.SelectedIndex = 0
        comboBox_format.SelectedIndex = 0
        comboBox_channel.SelectedIndex = 0
        comboBox_field.SelectedIndex = 0
        radioButton_callback.Checked = True
        ' set demo format
        textBox_XA.Text = "480"
        textBox_XO.Text = "160"
        textBox_XS.Text = "0.8"
        textBox_YA.Text = "360"
        textBox_YO.Text = "120"
        textBox_YS.Text = "0.8"
        ' check how many ports available (include virtual) 
        Dim Status As Integer
        ' Ports are initialised in turn from 0; the first nonzero status ends the loop and its
        ' index is shown as the port count, so if port 3 is the first to return nonzero, 3 is
        ' shown. If none does, no message appears.
        For i As Integer = 0 To Max_Port - 1
            Status = AngeloRTV.AngeloRTV_Initial(CShort(i))
            If Status Then
                MessageBox.Show("Total No. of AngeloRTV Port = " + i.ToString())
                Exit For
            End If
        Next
    End Sub

    Private Sub button_set_Click(sender As Object, e As EventArgs) Handles button_set.Click
        PortNo = Short.Parse(comboBox_port.SelectedItem.ToString())
        Channel = Short.Parse(comboBox_channel.SelectedItem.ToString())
        Video_Format = CByte(comboBox_format.SelectedIndex)
        ' One bit per channel: channel 0 gives mask 1, channel 3 gives mask 8.
        Dim Channel_Mask As Short = CShort(Math.Pow(2, Channel))

        ' Empty boxes are filled with defaults (scale 1, active 10, offset 0) before parsing, and
        ' the form keeps showing them.
        If textBox_XS.Text = "" Then
            textBox_XS.Text = "1"
        End If
        If textBox_XA.Text = "" Then
            textBox_XA.Text = "10"
        End If
        If textBox_XO.Text = "" Then
            textBox_XO.Text = "0"
        End If
        Dim XScale_Factor As Double = Double.Parse(textBox_XS.Text)
        Dim XActive As Integer = CInt(textBox_XA.Text)
        Dim XOffset As Integer = CInt(textBox_XO.Text)

        If textBox_YS.Text = "" Then
            textBox_YS.Text = "1"
        End If
        If textBox_YA.Text = "" Then
            textBox_YA.Text = "10"
        End If
        If textBox_YO.Text = "" Then
            textBox_YO.Text = "0"
        End If
        Dim YScale_Factor As Double = Double.Parse(textBox_YS.Text)
        Dim YActive As Integer = CInt(textBox_YA.Text)
        Dim YOffset As Integer = CInt(textBox_YO.Text)

        ' The callback is removed before every port is stopped, so no frame arrives
        ' mid-reconfiguration; it is reinstalled below with the new settings.
        AngeloRTV.AngeloRTV_Set_Callback(PortNo, Nothing)

        For i As Integer = 0 To Max_Port - 1
            AngeloRTV.AngeloRTV_Capture_Stop(CShort(i))
        Next
        ' Stops any timed capture; timer1_Tick turns the timer back on after calling this through
        ' button_one_Click.
        timer1.Enabled = False
        Int_Count = 0

        ' set image geometric
        AngeloRTV.AngeloRTV_Set_Callback(PortNo, mycallback)
        AngeloRTV.AngeloRTV_Set_Color_Format(PortNo, Byte_Pixel)
        AngeloRTV.AngeloRTV_Set_Video_Format(PortNo, Video_Format)
        AngeloRTV.AngeloRTV_Set_Image_Geometric(PortNo, XOffset, YOffset, XActive, YActive, XScale_Factor, YScale_Factor)
        AngeloRTV.AngeloRTV_Select_Channel(PortNo, Channel_Mask)
    End Sub

    Private Sub button_one_Click(sender As Object, e As EventArgs) Handles button_one.Click
        Dim status1 As Short
        button_set_Click(sender, e)
        AngeloRTV.AngeloRTV_Set_GPIO_Sts(PortNo, 0)
        ' Pre is read before the start so the first frame's interval is measured from the start of
        ' capture.
        QueryPerformanceCounter(Pre)
        AngeloRTV.AngeloRTV_Capture_Config(PortNo, comboBox_field.SelectedIndex)
        status1 = AngeloRTV.AngeloRTV_Capture_Start(PortNo, 1)
        If (status1 = -200) Then
            MessageBox.Show("Image In Processing, please stop the Capture !")
        End If
    End Sub

    Private Sub button_continue_Click(sender As Object, e As EventArgs) Handles button_continue.Click
        button_set_Click(sender, e)
        AngeloRTV.AngeloRTV_Set_Image_Config(PortNo, 5, 0) 'Slave Mode ,interrupt on CC1 V.S. Field Begin
        AngeloRTV.AngeloRTV_Capture_Config(PortNo, comboBox_field.SelectedIndex)
        AngeloRTV.AngeloRTV_Capture_Start(PortNo, -1)
    End Sub

    Private Sub button_stop_Click(sender As Object, e As EventArgs) Handles button_stop.Click
        AngeloRTV.AngeloRTV_Capture_Stop(PortNo)
        timer1.Enabled = False
    End Sub

    Private Sub timer1_Tick(sender As Object, e As EventArgs) Handles timer1.Tick
        ' Drops the previous frame from the picture box before a new capture replaces bmp.
        pictureBox1.Image = Nothing
        button_one_Click(sender, e)
        ' Needed because button_set_Click, reached through button_one_Click, disables the timer.
        timer1.Enabled = True
    End Sub

    Private Sub button_auto_Click(sender As Object, e As EventArgs) Handles button_auto.Click
        ' Runs a single capture every 100 ms through timer1_Tick.
        timer1.Enabled = True
        timer1.Interval = 100
    End Sub

    Private Sub button_save_Click(sender As Object, e As EventArgs) Handles button_save.Click
        saveFileDialog1.Filter = "Color TIF Files (*.tif)|*.tif|Color BMP Files (*.bmp)|*.bmp|Jpeg Files (*.jpg)|*.jpg"
        saveFileDialog1.Title = "Save an Image File"
        saveFileDialog1.FileName = "Image"

        If saveFileDialog1.ShowDialog() = DialogResult.OK AndAlso saveFileDialog1.FileName <> "" Then
            ' FilterIndex is 1-based, so the format code passed is one lower than the chosen
            ' filter.
            Select Case saveFileDialog1.FilterIndex
                Case 1
                    AngeloRTV.AngeloRTV_Save_File(PortNo, saveFileDialog1.FileName, 0, 0)
                Case 2
                    AngeloRTV.AngeloRTV_Save_File(PortNo, saveFileDialog1.FileName, 1, 0)
                Case 3
                    AngeloRTV.AngeloRTV_Save_File(PortNo, saveFileDialog1.FileName, 2, 50)
            End Select
        End If
    End Sub

    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The callback is detached first so it cannot run while the ports below are stopped and
        ' closed.
        AngeloRTV.AngeloRTV_Set_Callback(PortNo, Nothing)
        For i As Short = 0 To Max_Port - 1
            AngeloRTV.AngeloRTV_Capture_Stop(i)
            AngeloRTV.AngeloRTV_Close(i)
        Next
        timer1.Enabled = False
    End Sub

End Class
