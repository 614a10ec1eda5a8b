' Stand-in for the capture card's SDK class AngeloRTV and the card behind it, compiled into the
' program where the maker's class file would be. One card with ports 0 to 3.
Public Class AngeloRTV
    Public Delegate Sub CallBack(BufferAddress As IntPtr, PortNo As Short)

    Private Const Port_Count As Short = 4

    Private Shared ReadOnly Opened(Port_Count - 1) As Boolean

    ' 0 when the port is there and opened, -1 for a port the card doesn't have.
    Public Shared Function AngeloRTV_Initial(PortNo As Short) As Integer
        If PortNo < 0 Or PortNo >= Port_Count Then
            Return -1
        End If
        Opened(PortNo) = True
        Return 0
    End Function

    Public Shared Sub AngeloRTV_Close(PortNo As Short)
        If PortNo >= 0 And PortNo < Port_Count Then
            Opened(PortNo) = False
        End If
    End Sub

    Public Shared Sub AngeloRTV_Set_Callback(PortNo As Short, Proc As CallBack)
    End Sub

    Public Shared Sub AngeloRTV_Set_Color_Format(PortNo As Short, Bytes_Pixel As Byte)
    End Sub

    Public Shared Sub AngeloRTV_Set_Video_Format(PortNo As Short, Video_Format As Byte)
    End Sub

    Public Shared Sub AngeloRTV_Set_Image_Geometric(PortNo As Short, X_Offset As Integer, Y_Offset As Integer, X_Active As Integer, Y_Active As Integer, X_Scale As Double, Y_Scale As Double)
    End Sub

    Public Shared Sub AngeloRTV_Select_Channel(PortNo As Short, Channel_Mask As Short)
    End Sub

    Public Shared Sub AngeloRTV_Capture_Config(PortNo As Short, Start_Field As Integer)
    End Sub

    Public Shared Sub AngeloRTV_Set_Image_Config(PortNo As Short, Mode As Integer, Interrupt As Integer)
    End Sub

    Public Shared Function AngeloRTV_Capture_Start(PortNo As Short, Frames As Integer) As Short
        Return 0
    End Function

    Public Shared Sub AngeloRTV_Capture_Stop(PortNo As Short)
    End Sub

    Public Shared Sub AngeloRTV_Get_Int_Status(PortNo As Short, ByRef Status As Integer)
        Status = 0
    End Sub

    Public Shared Sub AngeloRTV_Get_Frame(PortNo As Short, ByRef Address As IntPtr, ByRef Width As Integer, ByRef Height As Integer, ByRef Length As Integer)
    End Sub

    Public Shared Sub AngeloRTV_Set_GPIO_Sts(PortNo As Short, Status As Integer)
    End Sub

    Public Shared Function AngeloRTV_Save_File(PortNo As Short, File_Name As String, File_Format As Integer, Quality As Integer) As Integer
        Return 0
    End Function
End Class
