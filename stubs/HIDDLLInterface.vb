' Stand-in for HIDDLLInterface, the interface to mcHID.dll (a Windows USB HID DLL), and for the
' LED altimeter behind it: only the members the form calls. The device is plugged in while the
' file named by the environment variable LED_ALTIMETER exists; that file is its flight memory,
' one record "time;pressure;altitude;speed;" a line.
Imports System.IO
Imports System.Runtime.CompilerServices

Public Module HIDDLLInterface

    Const DeviceVendorID As Integer = &H1771
    Const DeviceProductID As Integer = &H7EB
    Const DeviceHandle As Integer = 1
    Const MemoryRecords As Integer = 8192
    Const ReportSize As Integer = 65

    Private Host As Object
    Private WithEvents Watcher As Timer
    Private Plugged As Boolean
    Private ReadNotify As Boolean
    Private NextRecord As Integer
    Private ReadOnly Reports As New Queue(Of Byte())
    Private Memory As String()
    Private MemoryTime As Date

    Private Function MemoryFile() As String
        Return Environment.GetEnvironmentVariable("LED_ALTIMETER")
    End Function

    Private Function DeviceThere() As Boolean
        Return MemoryFile() <> "" AndAlso File.Exists(MemoryFile())
    End Function

    Public Sub ConnectToHID(ByVal form As Object)
        Host = form
        Plugged = False
        Reports.Clear()
        Watcher = New Timer With {.Interval = 1000, .Enabled = True}
        Watcher_Tick(Nothing, EventArgs.Empty)
    End Sub

    Public Sub DisconnectFromHID()
        If Watcher IsNot Nothing Then Watcher.Dispose()
        Watcher = Nothing
    End Sub

    ''' <summary>Tells the form of a device that came or went, as the DLL's notices would. A device
    ''' plugged in starts again from its first record.</summary>
    Private Sub Watcher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watcher.Tick
        If DeviceThere() = Plugged Then Exit Sub
        Plugged = Not Plugged
        NextRecord = 0
        If Plugged Then Host.OnPlugged(DeviceHandle) Else Host.OnUnplugged(DeviceHandle)
        Host.OnChanged()
    End Sub

    Public Function hidGetHandle(ByVal vendorID As Integer, ByVal productID As Integer) As Integer
        If DeviceThere() AndAlso vendorID = DeviceVendorID AndAlso productID = DeviceProductID Then Return DeviceHandle
        Return 0
    End Function

    Public Function hidGetVendorID(ByVal handle As Integer) As Integer
        Return DeviceVendorID
    End Function

    Public Function hidGetProductID(ByVal handle As Integer) As Integer
        Return DeviceProductID
    End Function

    Public Sub hidSetReadNotify(ByVal handle As Integer, ByVal value As Boolean)
        If handle = DeviceHandle Then ReadNotify = value
    End Sub

    ''' <summary>Copies the waiting report into the buffer that starts at data.</summary>
    Public Function hidRead(ByVal handle As Integer, ByRef data As Byte) As Boolean
        If Reports.Count = 0 Then Return False
        Dim report As Byte() = Reports.Dequeue()
        Unsafe.CopyBlock(data, report(0), ReportSize)
        Return True
    End Function

    ''' <summary>Byte 1 of the buffer that starts at data is the command.</summary>
    Public Function hidWriteEx(ByVal vendorID As Integer, ByVal productID As Integer, ByRef data As Byte) As Boolean
        If hidGetHandle(vendorID, productID) = 0 Then Return False
        Select Case Unsafe.Add(data, 1)
            Case 1
                Dim fields As String() = ReadRecord().Split(";"c)
                fields(0) = "NOW"
                Answer(String.Join(";", fields))
            Case 2
                Answer(ReadRecord())
            Case 3
                File.WriteAllText(MemoryFile(), "")
            Case 9
                NextRecord = 0
        End Select
        Return True
    End Function

    Private Function ReadRecord() As String
        If Memory Is Nothing OrElse MemoryTime <> File.GetLastWriteTimeUtc(MemoryFile()) Then
            MemoryTime = File.GetLastWriteTimeUtc(MemoryFile())
            Memory = File.ReadAllLines(MemoryFile())
        End If
        Dim record As String = If(NextRecord < Memory.Length, Memory(NextRecord), "0;0;0;0;")
        NextRecord = (NextRecord + 1) Mod MemoryRecords
        Return record
    End Function

    ''' <summary>Queues a 65-byte report, byte 0 zero, and later tells the form on its own thread.</summary>
    Private Sub Answer(ByVal record As String)
        Dim report(ReportSize - 1) As Byte
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(record & vbCrLf)
        Array.Copy(bytes, 0, report, 1, Math.Min(bytes.Length, ReportSize - 1))
        Reports.Enqueue(report)
        If ReadNotify Then Host.BeginInvoke(New MethodInvoker(Sub() Host.OnRead(DeviceHandle)))
    End Sub

End Module
