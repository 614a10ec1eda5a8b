' Stand-in for the capture card's SDK class AngeloRTV and the card behind it, compiled into the
' program where the maker's class file would be. One card with ports 0 to 3; each channel's
' source is a synthetic picture whose pixels tell their place and channel: blue is x Mod 256,
' green y Mod 256, red 64 * channel + 8 * (x \ 256) + y \ 256.
Public Class AngeloRTV
    Public Delegate Sub CallBack(BufferAddress As IntPtr, PortNo As Short)

    Private Const Port_Count As Short = 4

    ''' <summary>What Form1 sets on one port, its frame buffer and its capture.</summary>
    Private Class Port
        Public Opened As Boolean
        Public Bytes_Pixel As Integer = 3
        Public Video_Format As Byte
        Public X_Offset, Y_Offset, X_Active, Y_Active As Integer
        Public X_Scale, Y_Scale As Double
        Public Channel_Mask As Short = 1
        Public Start_Field As Integer
        Public Image_Mode, Image_Interrupt As Integer
        Public GPIO As Integer
        Public Proc As CallBack
        Public Context As Threading.SynchronizationContext
        ' The largest frame (PAL, 4 bytes a pixel), allocated once and never freed: a Bitmap
        ' wraps it while a frame is shown.
        Public ReadOnly Buffer As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(768 * 576 * 4)
        Public Width, Height As Integer
        ' Bytes from one row of the frame to the next: rows are padded to 4 bytes, as GDI+ wants.
        Public Function Stride() As Integer
            Return ((Width * Bytes_Pixel + 3) \ 4) * 4
        End Function
        Public Writing As Boolean
        Public Grabber As Threading.Timer
        ' Raised by every stop, so that frames of a stopped capture are dropped.
        Public Capture As Integer
    End Class

    Private Shared ReadOnly Ports As Port() = Enumerable.Range(0, Port_Count).Select(Function(i) New Port()).ToArray()

    ' 0 when the port is there and opened, -1 for a port the card doesn't have.
    Public Shared Function AngeloRTV_Initial(PortNo As Short) As Integer
        If PortNo < 0 Or PortNo >= Port_Count Then
            Return -1
        End If
        Ports(PortNo).Opened = True
        Return 0
    End Function

    Public Shared Sub AngeloRTV_Close(PortNo As Short)
        If PortNo >= 0 And PortNo < Port_Count Then
            AngeloRTV_Capture_Stop(PortNo)
            Ports(PortNo).Opened = False
        End If
    End Sub

    ' Frames are handed to the callback on the thread that sets it.
    Public Shared Sub AngeloRTV_Set_Callback(PortNo As Short, Proc As CallBack)
        Ports(PortNo).Proc = Proc
        Ports(PortNo).Context = If(Threading.SynchronizationContext.Current, New Threading.SynchronizationContext())
    End Sub

    Public Shared Sub AngeloRTV_Set_Color_Format(PortNo As Short, Bytes_Pixel As Byte)
        Ports(PortNo).Bytes_Pixel = Bytes_Pixel
    End Sub

    ' 0 is NTSC (640x480, 30 frames a second), 1 is PAL (768x576, 25 frames a second).
    Public Shared Sub AngeloRTV_Set_Video_Format(PortNo As Short, Video_Format As Byte)
        Ports(PortNo).Video_Format = Video_Format
    End Sub

    Public Shared Sub AngeloRTV_Set_Image_Geometric(PortNo As Short, X_Offset As Integer, Y_Offset As Integer, X_Active As Integer, Y_Active As Integer, X_Scale As Double, Y_Scale As Double)
        Dim p = Ports(PortNo)
        p.X_Offset = X_Offset
        p.Y_Offset = Y_Offset
        p.X_Active = X_Active
        p.Y_Active = Y_Active
        p.X_Scale = X_Scale
        p.Y_Scale = Y_Scale
    End Sub

    ' One bit a channel: 1, 2, 4, 8 for channels 0 to 3.
    Public Shared Sub AngeloRTV_Select_Channel(PortNo As Short, Channel_Mask As Short)
        Ports(PortNo).Channel_Mask = Channel_Mask
    End Sub

    Public Shared Sub AngeloRTV_Capture_Config(PortNo As Short, Start_Field As Integer)
        Ports(PortNo).Start_Field = Start_Field
    End Sub

    Public Shared Sub AngeloRTV_Set_Image_Config(PortNo As Short, Mode As Integer, Interrupt As Integer)
        Ports(PortNo).Image_Mode = Mode
        Ports(PortNo).Image_Interrupt = Interrupt
    End Sub

    ' Frames 1 grabs one frame, -1 one every frame period until the capture is stopped. Answers
    ' -200 while the port is still capturing.
    Public Shared Function AngeloRTV_Capture_Start(PortNo As Short, Frames As Integer) As Short
        Dim p = Ports(PortNo)
        SyncLock p
            If p.Grabber IsNot Nothing Then
                Return -200
            End If
            Dim period = If(p.Video_Format = 1, 40, 33)
            Dim capture = p.Capture
            p.Grabber = New Threading.Timer(Sub() Grab(PortNo, capture, Frames = 1), Nothing, period, If(Frames = 1, Threading.Timeout.Infinite, period))
        End SyncLock
        Return 0
    End Function

    Public Shared Sub AngeloRTV_Capture_Stop(PortNo As Short)
        If PortNo < 0 Or PortNo >= Port_Count Then
            Return
        End If
        Dim p = Ports(PortNo)
        SyncLock p
            p.Capture += 1
            If p.Grabber IsNot Nothing Then
                p.Grabber.Dispose()
                p.Grabber = Nothing
            End If
        End SyncLock
    End Sub

    ' Bit 0 is set while a frame is being written.
    Public Shared Sub AngeloRTV_Get_Int_Status(PortNo As Short, ByRef Status As Integer)
        Status = If(Ports(PortNo).Writing, 1, 0)
    End Sub

    Public Shared Sub AngeloRTV_Get_Frame(PortNo As Short, ByRef Address As IntPtr, ByRef Width As Integer, ByRef Height As Integer, ByRef Length As Integer)
        Dim p = Ports(PortNo)
        Address = p.Buffer
        Width = p.Width
        Height = p.Height
        Length = p.Stride() * p.Height
    End Sub

    Public Shared Sub AngeloRTV_Set_GPIO_Sts(PortNo As Short, Status As Integer)
        Ports(PortNo).GPIO = Status
    End Sub

    ' Writes the port's last frame: File_Format 0 is TIF, 1 BMP, 2 JPG at the Quality given.
    ' Answers -1, and writes nothing, while the port has no frame.
    Public Shared Function AngeloRTV_Save_File(PortNo As Short, File_Name As String, File_Format As Integer, Quality As Integer) As Integer
        Dim p = Ports(PortNo)
        If p.Width <= 0 Or p.Height <= 0 Then
            Return -1
        End If
        ' Copied row by row into a bitmap of libgdiplus's own, which lays out 24-bit pixels its way.
        Using frame As New Drawing.Bitmap(p.Width, p.Height, Drawing.Imaging.PixelFormat.Format24bppRgb)
            Dim data = frame.LockBits(New Drawing.Rectangle(0, 0, p.Width, p.Height), Drawing.Imaging.ImageLockMode.WriteOnly, frame.PixelFormat)
            Dim row(p.Width * p.Bytes_Pixel - 1) As Byte
            For y = 0 To p.Height - 1
                Runtime.InteropServices.Marshal.Copy(p.Buffer + y * p.Stride(), row, 0, row.Length)
                Runtime.InteropServices.Marshal.Copy(row, 0, data.Scan0 + y * data.Stride, row.Length)
            Next
            frame.UnlockBits(data)
            Dim format = {Drawing.Imaging.ImageFormat.Tiff, Drawing.Imaging.ImageFormat.Bmp, Drawing.Imaging.ImageFormat.Jpeg}(File_Format)
            Dim parameters As New Drawing.Imaging.EncoderParameters(1)
            parameters.Param(0) = New Drawing.Imaging.EncoderParameter(Drawing.Imaging.Encoder.Quality, CLng(Quality))
            frame.Save(File_Name, Drawing.Imaging.ImageCodecInfo.GetImageEncoders().First(Function(codec) codec.FormatID = format.Guid), If(File_Format = 2, parameters, Nothing))
        End Using
        Return 0
    End Function

    ' Writes the next frame into the port's buffer and hands it to the callback.
    Private Shared Sub Grab(PortNo As Short, capture As Integer, once As Boolean)
        Dim p = Ports(PortNo)
        Dim proc As CallBack
        SyncLock p
            If p.Capture <> capture Then
                Return
            End If
            p.Writing = True
            Write_Frame(p)
            p.Writing = False
            If once Then
                p.Grabber.Dispose()
                p.Grabber = Nothing
            End If
            proc = p.Proc
        End SyncLock
        If proc IsNot Nothing Then
            p.Context.Post(Sub(state)
                               If p.Capture = capture Then proc(p.Buffer, PortNo)
                           End Sub, Nothing)
        End If
    End Sub

    ' The crop of X_Active by Y_Active source pixels at the offset, scaled down by X_Scale and
    ' Y_Scale (the card doesn't scale up). A geometry that doesn't fit the source gives 0 by 0.
    Private Shared Sub Write_Frame(p As Port)
        Dim source_Width = If(p.Video_Format = 1, 768, 640)
        Dim source_Height = If(p.Video_Format = 1, 576, 480)
        Dim fits = p.X_Offset >= 0 And p.Y_Offset >= 0 And p.X_Active > 0 And p.Y_Active > 0 And
                   p.X_Scale > 0 And p.X_Scale <= 1 And p.Y_Scale > 0 And p.Y_Scale <= 1 And
                   p.X_Offset + p.X_Active <= source_Width And p.Y_Offset + p.Y_Active <= source_Height
        p.Width = If(fits, CInt(p.X_Active * p.X_Scale), 0)
        p.Height = If(fits, CInt(p.Y_Active * p.Y_Scale), 0)
        Dim channel = CInt(Math.Log(p.Channel_Mask, 2))
        Dim row(p.Width * p.Bytes_Pixel - 1) As Byte
        For y = 0 To p.Height - 1
            Dim source_Y = p.Y_Offset + CInt(Math.Floor(y / p.Y_Scale))
            For x = 0 To p.Width - 1
                Dim source_X = p.X_Offset + CInt(Math.Floor(x / p.X_Scale))
                row(x * p.Bytes_Pixel) = CByte(source_X Mod 256)
                row(x * p.Bytes_Pixel + 1) = CByte(source_Y Mod 256)
                row(x * p.Bytes_Pixel + 2) = CByte(64 * channel + 8 * (source_X \ 256) + source_Y \ 256)
            Next
            Runtime.InteropServices.Marshal.Copy(row, 0, p.Buffer + y * p.Stride(), row.Length)
        Next
    End Sub
End Class
