' STAND-IN for the scanner maker's wrapper class Opticon.csp2: only the members that Read_CS1504
' calls, declared on the csp2.dll stand-in (stubs/csp2.c).
Imports System.Runtime.InteropServices

Namespace Opticon
    Public Class csp2
        <DllImport("csp2.dll", EntryPoint:="csp2Init")> _
        Private Shared Function csp2Init(ByVal nComPort As Integer) As Integer
        End Function

        <DllImport("csp2.dll", EntryPoint:="csp2Restore")> _
        Private Shared Function csp2Restore() As Integer
        End Function

        <DllImport("csp2.dll", EntryPoint:="csp2GetDeviceId")> _
        Private Shared Function csp2GetDeviceId(ByRef szDeviceId As Byte, ByVal nMaxLength As Integer) As Integer
        End Function

        ''' <summary>
        ''' Opens the port. Port is 1-based (COM1 = 1).
        ''' </summary>
        Public Shared Function Init(ByVal Port As Integer) As Integer
            Return csp2Init(Port - 1)
        End Function

        Public Shared Function GetDeviceId(ByRef DeviceId As String) As Integer
            Dim Buffer(63) As Byte
            GetDeviceId = csp2GetDeviceId(Buffer(0), Buffer.Length)
            If GetDeviceId >= 0 Then DeviceId = System.Text.Encoding.ASCII.GetString(Buffer, 0, GetDeviceId)
        End Function

        Public Shared Function Restore() As Integer
            Return csp2Restore()
        End Function
    End Class
End Namespace
