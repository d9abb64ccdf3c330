' Downloads scanned barcodes from a serial barcode scanner through native csp2.dll entry points,
' which are declared here with DllImport. Read_CS1504 opens the port and asks for the record
' count. It then pulls each record's packet into a Scanner_Data_Set entry, optionally clears the
' device, sets its clock and reads its device id. Each function that opens a port takes a
' one-based port number and subtracts one before csp2Init, then releases the port with
' csp2Restore. SetClock does no Init of its own, so it must run while a port is open. Progress and
' status text go to Main's text box and progress bar.
Imports System.Runtime.InteropServices

Module CS1504
    ''' <summary>
    ''' Returns the record count reported by the scanner and resizes Data_Set to hold exactly that
    ''' many entries. It returns 0 when the port fails to open, when no records are reported, or
    ''' when an exception occurs before the count is known.
    ''' </summary>
    Public Function Read_CS1504(ByRef Data_Set() As OPN2001.Scanner_Data_Set, ByVal ComPort As Long) As Integer
        'This will read the scanner into an array of scanned items (Scanned_Items).  
        Dim Data(99) As Byte
        Dim CB_Size As Integer
        Dim Record As Integer
        Dim Return_Value As Integer
        ' The string is marshalled by reference, so these 20 characters are the buffer that
        ' csp2TimeStamp2Str writes its text into.
        Dim TS_Date As String = "11111111111111111111"  'just a junk filler
        Dim Packet_Failed As Boolean = False
        ' The DLL numbers ports from zero (see CommPorts), so COM3 arrives as 3 and is opened as
        ' 2.
        ComPort = ComPort - 1
        Return_Value = -1
        Try
            Return_Value = csp2Init(ComPort)
            If Return_Value = STATUS_OK Then
                'This will retrieve the size of the data
                Return_Value = csp2ReadData()
                If Return_Value < 1 Then
                    Read_CS1504 = 0

                    Main.UpdateTextBox1("Setting clock on scanner.")
                    Main.UpdateProgressBar(85, 100)
                    Call SetClock()
                    Main.UpdateTextBox1("Ready.")
                    Main.UpdateProgressBar(95, 100)
                    csp2Restore()
                    Main.UpdateTextBox1("No data on scanner.")
                    Main.UpdateProgressBar(0, 100)
                    Exit Function
                Else  'record size is not 0 so collect the data
                    Read_CS1504 = Return_Value
                    Main.UpdateTextBox1("Downloading scanner. Item: 1 of " & Read_CS1504.ToString)
                    Main.UpdateProgressBar(0, Read_CS1504)
                    ' ReDim without Preserve drops whatever the caller's array held, so the
                    ' entries start with empty fields.
                    ReDim Data_Set(Read_CS1504 - 1)
                    For Record = 0 To Read_CS1504 - 1
                        Try
                            Main.UpdateTextBox1("Downloading scanner. Item: " & (Record + 1) & " of " & Read_CS1504.ToString)
                            Main.UpdateProgressBar(0, Read_CS1504)
                            ' Passing Data(0) ByRef hands the DLL the address of the array's first
                            ' byte. The result is the packet length, and 0 or less counts as a
                            ' failed read.
                            CB_Size = csp2GetPacket(Data(0), Record, 100)
                            If CB_Size > 0 Then
                                ' Packet layout as read here: bytes 0 and 1 are skipped, the
                                ' barcode runs from byte 2 to CB_Size-5, and the last four bytes
                                ' hold the timestamp. For CB_Size 16, the barcode is bytes 2 to 11
                                ' (ten characters) and the stamp is bytes 12 to 15.
                                For Count As Long = 2 To CB_Size - 5
                                    Data_Set(Record).Barcode = Data_Set(Record).Barcode & Chr(Data(Count))
                                Next
                                Return_Value = csp2TimeStamp2Str(Data(CB_Size - 4), TS_Date, 24)
                                If Return_Value <> STATUS_OK Then
                                    ' The filler gives the next record its buffer back and, being no
                                    ' date, makes Date.Parse throw below, so a failed conversion ends
                                    ' up as "1/1/1900".
                                    TS_Date = "11111111111111111111"
                                End If
                                Try
                                    ' Both the parse and ToString use the current culture, so the
                                    ' stored text follows the machine's date format.
                                    Data_Set(Record).Date_Time = Date.Parse(TS_Date).ToString
                                Catch ex As Exception
                                    Data_Set(Record).Date_Time = "1/1/1900"
                                End Try
                            Else
                                ' A packet of length 0 or less leaves this record's fields empty
                                ' rather than "Error". It also blocks the clear below.
                                Packet_Failed = True
                            End If
                            Main.UpdateProgressBar(Record, Read_CS1504 - 1)
                        Catch ex As Exception
                            Packet_Failed = True
                            ' Only empty fields are filled, so a barcode built before the
                            ' exception is kept.
                            If Data_Set(Record).Barcode = "" Then Data_Set(Record).Barcode = "Error"
                            If Data_Set(Record).Date_Time = "" Then Data_Set(Record).Date_Time = "1/1/1900"
                        End Try
                    Next

                    Main.UpdateProgressBar(75, 100)
                    ' Clearing erases the scanner's stored records, so it runs only when every
                    ' packet has been read.
                    If AppSettings.ClearData = True And Not Packet_Failed Then
                        csp2ClearData()
                    End If
                    Main.UpdateProgressBar(85, 100)
                    ' Runs while the port opened by csp2Init is still held, which SetClock relies
                    ' on.
                    SetClock()
                    Main.UpdateProgressBar(90, 100)
                    csp2Restore()
                    ' The wrapper is given the one-based number again, undoing the subtraction at
                    ' the top. The id lands in AppSettings.CurrentDeviceID.
                    If Opticon.csp2.Init(ComPort + 1) = STATUS_OK Then
                        Opticon.csp2.GetDeviceId(AppSettings.CurrentDeviceID)
                    End If
                    Opticon.csp2.Restore()
                End If
            Else
                Main.UpdateTextBox1("Unable to open com port.")
                Main.UpdateProgressBar(0, 100)
            End If
        Catch ex As Exception
            ReportErrors(Module_Name:="CS1504", Function_Name:="Read_CS1504", strError:=ex.Message)
            Main.UpdateTextBox1("Error reading CS1504 on COM" & (ComPort + 1) & ".")
            Main.UpdateProgressBar(0, 100)
        Finally
            ' Runs on every path, including the Exit Function for an empty scanner, so the port is
            ' released even after the earlier explicit Restore calls.
            csp2Restore()
        End Try
    End Function
    ''' <summary>
    ''' These bodies stay empty and the runtime binds each one to the export named by EntryPoint. A
    ''' ByRef Byte parameter carries the address of the element passed, so callers pass arr(0). A
    ''' VBByRefStr parameter lets the DLL write into the caller's string.
    ''' </summary>
    <DllImport("csp2.dll", EntryPoint:="csp2Init", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2Init(ByVal nComPort As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2Restore", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2Restore() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2WakeUp", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2WakeUp() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2DataAvailable", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2DataAvailable() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2ReadData", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2ReadData() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2ClearData", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2ClearData() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2PowerDown", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2PowerDown() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetTime", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetTime(ByRef aTimeBuf As Byte) As Integer

    End Function

    ''' <summary>
    ''' SetClock passes the first byte of a seven-byte array whose first six bytes hold the time
    ''' fields.
    ''' </summary>
    <DllImport("csp2.dll", EntryPoint:="csp2SetTime", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2SetTime(ByRef aTimeBuf As Byte) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2SetDefaults", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2SetDefaults() As Integer

    End Function

    ''' <summary>
    ''' maxLength tells the DLL the buffer size; Read_CS1504 passes 100 to match Data.
    ''' </summary>
    <DllImport("csp2.dll", EntryPoint:="csp2GetPacket", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetPacket(ByRef stPacketData As Byte, ByVal lgBarcodeNumber As Integer, ByVal maxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetDeviceId", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetDeviceId(ByRef szDeviceId As Byte, ByVal nMaxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetProtocol", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetProtocol() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetSystemStatus", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetSystemStatus() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetSwVersion", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetSwVersion(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef szSwVersion As String, ByVal nMaxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetASCIIMode", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetASCIIMode() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetRTCMode", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetRTCMode() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2SetRetryCount", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2SetRetryCount(ByVal nRetryCount As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetRetryCount", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetRetryCount() As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetDllVersion", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetDllVersion(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef szDllVersion As String, ByVal nMaxLength As Integer) As Integer

    End Function

    ''' <summary>
    ''' Read_CS1504 passes the address of the packet's last four bytes and a 20-character string as
    ''' the text buffer.
    ''' </summary>
    <DllImport("csp2.dll", EntryPoint:="csp2TimeStamp2Str", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2TimeStamp2Str(ByRef Stamp As Byte, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef value As String, ByVal nMaxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetCodeType", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetCodeType(ByVal CodeID As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef CodeType As String, ByVal nMaxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2ReadRawData", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2ReadRawData(ByRef aBuffer As Byte, ByVal nMaxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2SetParam", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2SetParam(ByVal nParam As Integer, ByRef szString As Byte, _
                                     ByVal nMaxLength As Integer) As Integer

    End Function

    <DllImport("csp2.dll", EntryPoint:="csp2GetParam", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetParam(ByVal nParam As Integer, ByRef szString As Byte, _
                                     ByVal nMaxLength As Integer) As Integer

    End Function


    <DllImport("csp2.dll", EntryPoint:="csp2Interrogate", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2Interrogate() As Integer

    End Function


    <DllImport("csp2.dll", EntryPoint:="csp2GetCTS", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2GetCTS() As Integer

    End Function


    <DllImport("csp2.dll", EntryPoint:="csp2SetDTR", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2SetDTR(ByVal nOnOff As Integer) As Integer

    End Function


    <DllImport("csp2.dll", EntryPoint:="csp2SetDebugMode", ExactSpelling:=True, SetLastError:=True, _
        CharSet:=CharSet.Ansi)> _
    Public Function csp2SetDebugMode(ByVal nOnOff As Integer) As Integer

    End Function


    ''' <summary>
    ''' csp2 calls return STATUS_OK (0) on success.
    ''' </summary>
    Public Const STATUS_OK As Integer = 0
    ''' <summary>
    ''' Failures are negative and success is 0, which is why Read_CS1504 treats any csp2ReadData
    ''' result below 1 as "no records".
    ''' </summary>
    Public Const COMMUNICATIONS_ERROR As Integer = -1
    Public Const BAD_PARAM As Integer = -2
    Public Const SETUP_ERROR As Integer = -3
    Public Const INVALID_COMMAND_NUMBER As Integer = -4
    Public Const COMMAND_LRC_ERROR As Integer = -7
    Public Const RECEIVED_CHARACTER_ERROR As Integer = -8
    Public Const GENERAL_ERROR As Integer = -9

    ' error codes set by the SET command
    Public Const FILE_NOT_FOUND As Integer = 2
    Public Const ACCESS_DENIED As Integer = 5

    ' parameter value section

    ' on/off
    Public Const PARAM_OFF As Integer = 0
    Public Const PARAM_ON As Integer = 1

    ' data available
    Public Const DATA_AVAILABLE As Integer = 1
    Public Const DATA_NOT_AVAILABLE As Integer = 0

    ' determine total size of data to be read
    Public Const DETERMINE_SIZE As Integer = 0

    ''' <summary>
    ''' Each value is one less than its port number, the zero-based form csp2Init expects.
    ''' </summary>
    Enum CommPorts As Integer
        COM1 = 0
        COM2 = 1
        COM3 = 2
        COM4 = 3
        COM5 = 4
        COM6 = 5
        COM7 = 6
        COM8 = 7
        COM9 = 8
        COM10 = 9
        COM11 = 10
        COM12 = 11
        COM13 = 12
        COM14 = 13
        COM15 = 14
        COM16 = 15
    End Enum

    ''' <summary>
    ''' Probes ports 16 down to 1 and returns the first one-based port that opens, so the
    ''' highest-numbered working port wins. The port is released before returning. If none opens,
    ''' the result is the status from the port-1 attempt, not a port number.
    ''' </summary>
    Public Function Get_CS1504_Port() As Long
        'Returns the com port for the CS1504
        Dim CSP2_Port As Long = 0
        Dim Return_Value As Long = 0
        Try
            For CSP2_Port = 16 To 1 Step -1
                ' A successful Init holds the port, so it is restored before returning.
                Return_Value = csp2Init(CSP2_Port - 1)
                If Return_Value = STATUS_OK Then
                    csp2Restore()
                    Return CSP2_Port
                End If
            Next
        Catch ex As Exception
            ReportErrors(Module_Name:="CS1504", Function_Name:="Get_CS1504_Port", strError:=ex.Message)
        End Try
        Return Return_Value
    End Function
    ''' <summary>
    ''' Reports whether the given one-based port opens. The port is released whether or not Init
    ''' succeeded.
    ''' </summary>
    Public Function InitializeCS1504(ByVal ComPort As Integer) As String
        Dim Value As Integer = 0
        Dim ReturnValue As String
        Try
            Value = csp2Init(ComPort - 1)
            If Value = STATUS_OK Then
                ReturnValue = "Using CS1504 settings on COM Port " & ComPort.ToString
            Else
                ReturnValue = "Unable to open port " & ComPort.ToString
            End If
            csp2Restore()
            Return ReturnValue
        Catch ex As Exception
            ReportErrors("CS1504", " InitializeCS1504", ex.Message)
            ReturnValue = "Errors occured."
            Return ReturnValue
        End Try
    End Function
    ''' <summary>
    ''' Writes the PC's time into the scanner and returns True only when csp2SetTime reports
    ''' STATUS_OK. It returns False on a bad status or on an exception.
    ''' </summary>
    Public Function SetClock() As Boolean
        Dim ReturnValue As Long
        Dim BufPtr(6) As Byte
        ' One reading of the clock gives every field, so none of them is past a rollover.
        Dim Clock As Date = Now
        Try


            SetClock = False

            ' Byte order sent to csp2SetTime: second, minute, hour, day, month, two-digit year.
            ' BufPtr(6) is never set and stays 0.
            BufPtr(0) = Second(Clock)
            BufPtr(1) = Minute(Clock)
            BufPtr(2) = Hour(Clock)
            BufPtr(3) = DateAndTime.Day(Clock)
            BufPtr(4) = Month(Clock)
            ' The year is converted to text, cut to its last two digits and converted back, so a
            ' year ending in 07 gives 7.
            BufPtr(5) = Int(Right(Year(Clock), 2))

            ReturnValue = csp2SetTime(BufPtr(0))
            If ReturnValue = STATUS_OK Then
                SetClock = True
            Else
                SetClock = False
            End If
        Catch ex As Exception
            ReportErrors("CS1504", "SetClock", ex.Message)
        End Try
    End Function

End Module
