Imports System.Threading.Thread
Imports System.IO.Ports

#Region "----------COMMENTS---------"
' ******************************************************************************
' SydeLix v1.0                                                       
' ******************************************************************************

' ******************************************************************************
' DQSerialIO Class contains most of the serial communications code used by the SydeLix program. 
' ******************************************************************************
#End Region    '----------END COMMENTS----------

''' <summary>
''' Every public operation reports its outcome through Success and SerialErrorMessage instead of
''' throwing, and each call overwrites both, so read them right after the call. The waits pump
''' messages with Application.DoEvents, so UI event handlers can run, and could issue further
''' calls on this object, while an operation is in progress.
''' </summary>
Public Class DQSerialIO

#Region "----------VARIABLE DECLARATIONS FOR PROPERTIES---------"

    ' ******************************************************************************
    ' Variable declarations associated with the DQSerialIO Properties.
    ' ******************************************************************************

    'These defaults may vary somewhat based on the model of DQ meter
    Const BITS_PER_CHAR As Integer = 10
    ''' <summary>
    ''' DateTime ticks are 100 ns, so one second is 10,000,000 ticks.
    ''' </summary>
    Const TICKS_PER_SECOND As Integer = 10000000
    Const MILLISECS_PER_SECOND As Integer = 1000
    Private portFound As Boolean
    Private abortSearch As Boolean = False
    Private serialSuccess As Boolean
    Private userChoseStopContinuousData As Boolean
    Private portCurrentlyOpen As Boolean = False
    Private baudRate As Integer = 9600       ' Default
    Private measTimeoutMs As Integer = 1000  ' Default measurement timeout in milliseconds.
    ''' <summary>
    ''' FindDevices tries rates in this order and stops at the first one that answers. The Baud
    ''' setter scans indices 0 to 9, so the list must keep exactly ten entries.
    ''' </summary>
    Private baudRates() As Integer = {9600, 19200, 115200, 57600, 38400, 2400, 1200, 4800, 300, 600}
    Private comPortNum As Integer = 1
    Private maxLoopDevices As Integer = 2
    Private retries As Integer = 0
    ''' <summary>
    ''' Field initializers run in declaration order, so baudRate and maxLoopDevices above are
    ''' already set here. That gives 10 / 9600 × 5 × 2 + 3 ≈ 3.01 s here, and ≈ 0.51 s on the
    ''' next line.
    ''' </summary>
    Private ParameterSetGetTimeout As Double = CalculateParameterSetGetTimeoutSec()
    Private findDevicesTimeoutSec As Double = CalculateFindDevicesTimeoutSec()
    Private deviceID As String = "01"
    Private measType As String = "P3"
    Private portNameBuffer() As String
    Private buf As String
    Private ErrMessage As String = ""
    Private findDevicesProgressMessage As String = ""

    ' ******************************************************************************
    '  Create the serial port with basic settings.
    ' ******************************************************************************
    Private WithEvents comPort As New SerialPort With {
      .Encoding = System.Text.Encoding.GetEncoding(28591)
    }

    ' ******************************************************************************
    ' External application may display search status while devices are searched. The
    ' application must set the control.
    ' ******************************************************************************
    Private detectDevStatusControl As Control

#End Region    '----------END VARIABLE DECLARATIONS FOR PROPERTIES----------

#Region "----------CLASS PROPERTIES---------"

    ' ******************************************************************************
    ' Provides access to the maximum number of sensors that may be daisy chained 
    ' together on the serial loop.
    ' ******************************************************************************
    Public Property MaxDevicesInSerialLoop() As Integer
        Get
            Return maxLoopDevices
        End Get
        Set(ByVal value As Integer)
            serialSuccess = True        ' Initialize to success
            Try
                ' Out-of-range values leave the setting unchanged, and the error goes to
                ' Success and SerialErrorMessage without being thrown. Both timeouts depend on
                ' the loop size, so they are recomputed with it.
                If (value >= 2 And value <= 98) Then
                    maxLoopDevices = value
                    ParameterSetGetTimeout = CalculateParameterSetGetTimeoutSec()
                    findDevicesTimeoutSec = CalculateFindDevicesTimeoutSec()
                Else
                    Throw New ArgumentOutOfRangeException("MaxDevicesInSerialLoop", "DQSerialIO parameter out of range: 2 - 98")
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set
    End Property

    ' ******************************************************************************
    ' Exposes the control to be updated with progress.
    ' ******************************************************************************
    Public WriteOnly Property FindDevicesStatusControl() As Control
        Set(ByVal value As Control)
            ' Only a TextBox or Label is updated during FindDevices, and any other control is
            ' accepted but ignored.
            detectDevStatusControl = value
        End Set
    End Property

    ' ******************************************************************************
    ' Whether or not the serial port is open and available for use
    ' ******************************************************************************
    Public ReadOnly Property IsPortOpen() As Boolean
        Get
            Return portCurrentlyOpen
        End Get
    End Property

    ' ******************************************************************************
    ' Whether or not the last operation succeeded.
    ' ******************************************************************************
    Public ReadOnly Property Success() As Boolean
        Get
            Return serialSuccess
        End Get
    End Property

    ' ******************************************************************************
    ' Error message of the last failed operation.
    ' ******************************************************************************
    Public ReadOnly Property SerialErrorMessage() As String
        Get
            Return ErrMessage
        End Get
    End Property

    ' ******************************************************************************
    '   Used to set or get the baud rate for the serial port com connection.
    '   Baud rates available are: 300, 600, 1200, 2400, 4800, 9600, 19200, 38400, 
    '   57600, 115200.
    '
    '   Default/factory setting: 9600
    ' ******************************************************************************
    Public Property Baud() As Integer
        Get
            Return baudRate
        End Get
        Set(ByVal value As Integer)
            Try
                serialSuccess = False        ' Set object global.
                Dim i As Integer
                ' The port is not reopened here, so a new rate applies at the next OpenPort.
                For i = 0 To 9
                    If (value = baudRates(i)) Then
                        baudRate = value
                        ParameterSetGetTimeout = CalculateParameterSetGetTimeoutSec()
                        findDevicesTimeoutSec = CalculateFindDevicesTimeoutSec()
                        serialSuccess = True        ' Set object global.

                        Exit For
                    End If
                Next

                If Not (serialSuccess) Then
                    Throw New ArgumentOutOfRangeException("Baud", "DQSerialIO invalid parameter value.")
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set
    End Property

    ' ******************************************************************************
    '   Set/Get - Number of retry attempts if a command fails to return data.
    '   Default: 0
    ' ******************************************************************************
    Public Property NumRetries() As Integer
        Get
            Return retries
        End Get
        Set(ByVal value As Integer)
            serialSuccess = True        ' Initialize to success
            Try
                If (value >= 0 And value <= 10) Then
                    retries = value
                Else
                    Throw New ArgumentOutOfRangeException("NumRetries", "DQSerialIO parameter out of range: 0 - 10")
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set
    End Property

    ' ******************************************************************************
    ' Used to set or get the COM port number for the serial port com connection.
    ' Any system COM ports are valid.
    '
    ' Default: 1 (COM1)
    ' ******************************************************************************
    Public Property PortNum() As Integer
        Get
            Return comPortNum
        End Get
        Set(ByVal value As Integer)
            Dim portIndex As Integer
            Try
                portNameBuffer = SystemCOMPorts()
                serialSuccess = True        ' Initialize to success.
                portFound = False

                For portIndex = 0 To UBound(portNameBuffer)
                    buf = portNameBuffer(portIndex)
                    ' Port names have the form "COM" + number, e.g. "COM3" gives 3. Only ports
                    ' present now are accepted. A name whose suffix is not a number makes CInt
                    ' throw, and the setter then fails.
                    If (CInt(buf.Substring(3, buf.Length - 3)) = value) Then
                        comPortNum = value
                        portFound = True 'So we know a match was found.
                        Exit For
                    End If
                Next portIndex

                If (portFound = False) Then
                    Throw New ArgumentOutOfRangeException("PortNum", "DQSerialIO: Invalid COM port number specified")
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set
    End Property

    ' ******************************************************************************
    '  Used to set or get the current device ID at the serial port COM connection.
    '  
    '  Default: "01"
    ' ******************************************************************************
    Public Property DevID() As String
        Get
            Return deviceID
        End Get
        Set(ByVal value As String)
            Try
                serialSuccess = True
                ' IDs need two characters ("05", not "5") because they are inserted into
                ' commands as they are. Or does not short-circuit, so CDbl also runs on
                ' non-numeric text, and that exception lands in the same Catch.
                If (value.Length < 2) Or (Not IsNumeric(value)) Or (CDbl(value) < 1) Or (CDbl(value) > 99) Then
                    Throw New ArgumentOutOfRangeException("DevID", "DQSerialIO parameter out of range: 01 to 99")
                Else
                    '*** Unique device IDs that may be set are 01-99.
                    deviceID = value
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set
    End Property

    ' ******************************************************************************
    ' Time allowed to receive measurement data at the com port.
    ' Can be 1 to 999,999 milliseconds (up to about 16.7 minutes).
    '
    ' Default: 1000
    ' ******************************************************************************
    Public Property MeasurementTimeoutMs() As Integer
        Get
            Return measTimeoutMs
        End Get
        Set(ByVal value As Integer)
            Try
                ' Accepted range is 1 to 999,999 ms.
                If (value > 0) And (value < 1000000.0) Then
                    measTimeoutMs = value
                    serialSuccess = True        ' Set object global.
                Else
                    Throw New ArgumentOutOfRangeException("MeasurementTimeoutMs", "DQSerialIO parameter out of range: 1 to 1,000,000")
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set

    End Property

    ' ******************************************************************************
    ' Used to set or get the current measurement mode.
    ' Valid values: E1, E3, E5, P1, P3, Q1, Q3, RH, TT
    '
    ' Default: "P3"
    ' ******************************************************************************
    Public Property MeasurementType() As String
        Get
            Return measType
        End Get
        Set(ByVal value As String)
            serialSuccess = True
            Try
                ' The value is checked case-insensitively but stored as passed. That case is
                ' what is sent and what the echo check in TakeMeasurement compares against.
                If (value.ToUpper = "E1") Or (value.ToUpper = "E3") Or (value.ToUpper = "E5") Or (value.ToUpper = "P1") Or (value.ToUpper = "P3") Or
                   (value.ToUpper = "Q1") Or (value.ToUpper = "Q3") Or (value.ToUpper = "RH") Or (value.ToUpper = "TT") Then
                    measType = value
                Else
                    Throw New ArgumentOutOfRangeException("MeasurementType", "DQSerialIO parameter invalid.  Valid values: P1, P3, Q1, Q3, RH, TT")
                End If
            Catch ex As Exception
                serialSuccess = False        ' Set object global.
                ErrMessage = ex.Message
            End Try
        End Set
    End Property

    ' ******************************************************************************
    ' Exposes a string value that describes the progress when searching for devices.
    ' ******************************************************************************
    Public ReadOnly Property FindDevicesProgress() As String
        Get
            Return findDevicesProgressMessage
        End Get
    End Property

#End Region    '----------END CLASS PROPERTIES----------

#Region "----------CLASS METHODS---------"

    ' ******************************************************************************
    ' Opens the configured COM port at the current baud rate. Returns True on success.
    ' ******************************************************************************
    Public Function OpenPort() As Boolean
        Try
            ' A port this object holds open is closed first, then comPort is replaced with a
            ' new object from OpenSerialPort.
            ClosePort()
            comPort = My.Computer.Ports.OpenSerialPort("COM" & comPortNum, baudRate)
            OpenPort = True

            serialSuccess = True        ' Set object global.
            ErrMessage = ""
            portCurrentlyOpen = True
        Catch ex As Exception
            OpenPort = False

            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
        End Try
    End Function

    ' ******************************************************************************
    ' Closes the currently open serial port for the object
    ' ******************************************************************************
    Public Sub ClosePort()
        If Not comPort Is Nothing Then
            If (comPort.IsOpen) Then
                ' Waits until queued output has been sent so the last command goes out before
                ' Close, with DoEvents keeping the window responsive meanwhile.
                While (comPort.BytesToWrite > 0)
                    Application.DoEvents()
                End While

                comPort.Close()         ' Then close port
                portCurrentlyOpen = False
            End If
        End If
        ' Success is always True after ClosePort, even if no port was open.
        serialSuccess = True
        ErrMessage = ""
    End Sub

    ' ******************************************************************************
    '   Sends a command addressed to the current device ID.
    ' ******************************************************************************
    Public Sub SendSimpleCommand(ByVal Command As String)
        Dim commandString As String   ' Full string to send out
        Try
            ' For example, ID "01" and "P3" give "*0100P3" + CRLF. Device replies begin "*00"
            ' followed by the ID.
            commandString = "*" & deviceID & "00" & Command & vbCrLf
            comPort.Write(commandString) ' Write string to serial buffer
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
        End Try
    End Sub

    ' ******************************************************************************
    '   Sends a string followed by a line terminator.
    ' ******************************************************************************
    Public Sub SendString(ByVal Command As String)
        Try
            comPort.Write(Command & vbCrLf) ' Write to serial buffer

            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
        End Try
    End Sub

    ' ******************************************************************************
    '   Sends a single character.
    ' ******************************************************************************
    Public Sub SendChar(ByVal Command As Char)
        Try
            comPort.Write(Command) ' Write string to serial buffer
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
        End Try
    End Sub

    ' ******************************************************************************
    '  Sends the enable-write command followed by the parameter write command.
    ' ****************************************************************************** 
    Public Sub SendWriteCommand(ByVal EnableWriteCommand As String, ByVal Command As String, ByVal value As String)
        Dim commandString As String   ' Full string to send out
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling SendWriteCommand()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling SendWriteCommand()")
                End If
            End If
            ' For example, ID "01", "EW", "MD" and "1" give "*0100EW*0100MD=1" + CRLF, with
            ' both commands on a single line.
            commandString = "*" & deviceID & "00" & EnableWriteCommand & "*" & deviceID & "00" & Command & "=" & value & vbCrLf
            comPort.Write(commandString)
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
        End Try
    End Sub


    ' ******************************************************************************
    '   Reads full line of serial input data.
    ' ******************************************************************************
    Private Function SimpleGetResponse() As String
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling SimpleGetResponse()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling SimpleGetResponse()")
                End If
            End If
            SimpleGetResponse = comPort.ReadLine
            serialSuccess = True
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False
            ErrMessage = ex.Message
            SimpleGetResponse = ""
        End Try
    End Function

    ' ******************************************************************************
    '   Reads a variable length response from the DQ meter for simple 2 char commands 
    '   i.e. those that return one line as a measurement or verification data.
    ' ******************************************************************************
    Public Function GetResponse() As String
        Dim strBuffer As String   ' To buffer input data in case of multiple reads.
        Dim incorrectBaud As Integer = 0
        Dim i As Integer
        Dim lastDataTicks As Long
        strBuffer = ""
        lastDataTicks = DateTime.Now.Ticks
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetResponse()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetResponse()")
                End If
            End If
            serialSuccess = False
            Do
                If comPort.BytesToRead <> 0 Then
                    lastDataTicks = DateTime.Now.Ticks
                    Do While comPort.BytesToRead <> 0 'run until buffer is empty
                        strBuffer = strBuffer & Chr(comPort.ReadChar())
                    Loop
                End If
                ' The reply is complete only once a "*00" header and a CRLF are both in the
                ' buffer.
                If (strBuffer.Contains("*00") And strBuffer.Contains(vbCrLf)) Then
                    If (Not strBuffer.StartsWith("*")) Then
                        ' Characters before the first "*" are discarded.
                        strBuffer = strBuffer.Substring(strBuffer.IndexOf("*"))
                    End If
                    ' Make sure only one measurement is in the string.
                    If (strBuffer.Contains("*00") And strBuffer.Contains(vbCr) And strBuffer.Contains(vbLf)) Then
                        ' Substring(Length) is always empty, so this tests whether anything
                        ' follows the first LF. If something does, only the first line is
                        ' kept.
                        If ((strBuffer.Substring(strBuffer.IndexOf(vbLf) + 1)) <> (strBuffer.Substring(strBuffer.Length))) Then
                            strBuffer = strBuffer.Remove(strBuffer.IndexOf(vbLf) + 1)
                        End If
                        serialSuccess = True

                    End If
                End If

                ' More than 20 counts of "?" or NUL are taken to mean the port and device run
                ' at different rates.
                If (strBuffer.Length > 1) Then
                    'Look for "?" if there is a baud mismatch.
                    incorrectBaud = 0
                    For i = 0 To (strBuffer.Length - 1)
                        'Sometimes Chr(0) is received in place of "?".
                        If ((strBuffer.Substring(i, 1) = "?") Or (Asc(strBuffer.Substring(i, 1)) = 0)) Then
                            incorrectBaud = incorrectBaud + 1
                            If (incorrectBaud > 20) Then
                                Throw New Exception("Data received at wrong baud rate")
                            End If
                        End If
                    Next i
                End If

                ' CLng before the multiply keeps the sum in Long, since 999,999 ms × 10,000 ≈
                ' 1e10 ticks would overflow Integer. The timer restarts at each arrival, so it
                ' limits silence, not total read time.
                If (DateTime.Now.Ticks() > (lastDataTicks + CLng(measTimeoutMs) * 10000)) Then
                    Throw New Exception("Serial timeout")
                End If
                Application.DoEvents()
            Loop Until serialSuccess = True

            GetResponse = strBuffer ' Return full string to calling program
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            Return ""
        End Try
    End Function

    ' ******************************************************************************
    '   Takes a measurement of the current measurement type from the current device.
    '   Retries as set by NumRetries. Returns the parsed measurement.
    ' ******************************************************************************
    Public Function TakeMeasurement() As String
        Dim response As String
        ' Starting at -1 means the loop makes at most NumRetries + 1 passes, e.g. 2 retries
        ' allow 3 sends.
        Dim retryCount As Integer = -1
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling TakeMeasurement()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling TakeMeasurement()")
                End If
            End If
            Do
                Application.DoEvents()
                SendSimpleCommand(measType)
                response = GetResponse()
                ' A timeout is sent again while retries remain, and reported on the last pass.
                If Not serialSuccess And retryCount + 1 = retries Then
                    Throw New Exception(ErrMessage)
                End If
                ' Only the command echo came back.
                If response = "*" & deviceID & "00" & measType & vbCrLf Then
                    Throw New Exception("Non-existent device ID " & deviceID)
                End If
                If response = "" Then
                    TakeMeasurement = response
                Else
                    TakeMeasurement = ParseMeasurementResponse(response)
                    If Not serialSuccess Then
                        Throw New Exception(ErrMessage)
                    End If
                    Exit Do
                End If
                retryCount = retryCount + 1
            Loop Until retryCount = retries

            If Not (retries = 0) And retryCount = retries Then
                Throw New Exception(ErrMessage)
            End If
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            TakeMeasurement = ""
        End Try
    End Function

    ' ******************************************************************************
    '   Writes a parameter value to the current device and returns the value 
    '   echoed in the response.
    ' ******************************************************************************
    Public Function SetParameter(ByVal enableWriteCommand As String, ByVal parameter As String, ByVal value As String) As String
        Dim response As String
        Dim retryCount As Integer = -1
        Dim returnValue As String = ""
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetParameter()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetParameter()")
                End If
            End If
            Application.DoEvents()
            SendWriteCommand(enableWriteCommand, parameter, value)
            response = GetQueryResponse()
            If Not serialSuccess Then
                Throw New Exception(ErrMessage)
            End If
            If response <> "" Then
                ' Only the enable-write command echo came back.
                If response.Substring(0, 7) = "*" & deviceID & "00" & enableWriteCommand Then
                    Throw New Exception("Non-existent device ID " & deviceID)
                End If
                returnValue = ParseParameterResponse(response)
                If returnValue = "" Then
                    Throw New Exception(ErrMessage)
                End If
            Else
                Throw New Exception(ErrMessage)
            End If

            If Not (retries = 0) And retryCount = retries Then
                Throw New Exception(ErrMessage)
            End If
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            returnValue = ""
        End Try
        Return returnValue
    End Function

    ' ******************************************************************************
    '   Reads a parameter value from the current device. Retries as set by NumRetries.
    ' ******************************************************************************
    Public Function GetParameter(ByVal parameter As String) As String
        Dim response As String
        Dim returnValue As String
        ' Starting at -1 means the loop makes at most NumRetries + 1 passes.
        Dim retryCount As Integer = -1
        returnValue = ""
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetParameter()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetParameter()")
                End If
            End If
            Do
                Application.DoEvents()
                SendSimpleCommand(parameter)
                response = GetQueryResponse()
                ' A timeout is sent again while retries remain, and reported on the last pass.
                If Not serialSuccess And retryCount + 1 = retries Then
                    Throw New Exception(ErrMessage)
                End If
                If response <> "" Then
                    returnValue = ParseParameterResponse(response)
                    If returnValue <> "" Then
                        ' Only the command echo came back.
                        If returnValue <> parameter Then
                            Exit Do
                        Else
                            Throw New Exception("Non-existent device ID " & deviceID)
                        End If
                    End If
                End If
                retryCount = retryCount + 1
            Loop Until retryCount = retries

            ' Every pass got a reply that did not parse.
            If retryCount = retries Then
                Throw New Exception(ErrMessage)
            End If
            serialSuccess = True        ' Set object global.
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            returnValue = ""
        End Try
        Return returnValue
    End Function

    ' ******************************************************************************
    '   Reads a one line response to a parameter query or write.
    ' ******************************************************************************
    Public Function GetQueryResponse() As String
        Dim strBuffer As String   ' To buffer input data in case of multiple reads.
        Dim incorrectBaud As Integer = 0
        Dim i As Integer
        Dim lastDataTicks As Long
        strBuffer = ""
        lastDataTicks = DateTime.Now.Ticks
        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetQueryResponse()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetQueryResponse()")
                End If
            End If
            serialSuccess = False
            Do
                Application.DoEvents()
                If comPort.BytesToRead <> 0 Then
                    lastDataTicks = DateTime.Now.Ticks
                    Do While comPort.BytesToRead <> 0 'run until buffer is empty
                        strBuffer = strBuffer & Chr(comPort.ReadChar())
                    Loop
                End If
                If (strBuffer.Contains("*00") And strBuffer.Contains(vbCrLf)) Then
                    If (Not strBuffer.StartsWith("*")) Then
                        strBuffer = strBuffer.Substring(strBuffer.IndexOf("*"))
                    End If
                    ' Make sure only one response is in the string.
                    If (strBuffer.Contains("*00") And strBuffer.Contains(vbCr) And strBuffer.Contains(vbLf)) Then
                        If ((strBuffer.Substring(strBuffer.IndexOf(vbLf) + 1)) <> (strBuffer.Substring(strBuffer.Length))) Then
                            strBuffer = strBuffer.Remove(strBuffer.IndexOf(vbLf) + 1)
                        End If
                        serialSuccess = True

                    End If
                End If

                If (strBuffer.Length > 1) Then
                    'Look for "?" if there is a baud mismatch.
                    incorrectBaud = 0
                    For i = 0 To (strBuffer.Length - 1)
                        'Sometimes Chr(0) is received in place of "?".
                        If ((strBuffer.Substring(i, 1) = "?") Or (Asc(strBuffer.Substring(i, 1)) = 0)) Then
                            incorrectBaud = incorrectBaud + 1
                            If (incorrectBaud > 20) Then
                                Throw New Exception("Data received at wrong baud rate")
                            End If
                        End If
                    Next i
                End If

                ' The timeout fits CInt for every allowed setting. The largest case, 300 baud
                ' with 98 devices, is 10 / 300 × 5 × 98 + 3 ≈ 19.3 s, or 193,333,333 ticks.
                If (DateTime.Now.Ticks() > (lastDataTicks + CInt(ParameterSetGetTimeout * TICKS_PER_SECOND))) Then
                    Throw New Exception("Serial timeout")
                End If
            Loop Until serialSuccess = True

            GetQueryResponse = strBuffer ' Return full string to calling program
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            Return ""
        End Try
    End Function


    ' ******************************************************************************
    ' Returns the value that follows the "=" separator in a parameter response.
    ' ******************************************************************************
    Private Function ParseParameterResponse(ByVal buffer As String) As String
        Dim pos As Integer
        Dim substr As String

        ' Minimum length possible.
        If buffer.Length >= 8 Then

            'remove header and EOF leaving the useful data
            buffer = buffer.Substring(5, buffer.Length - 7)

            'Finds the position of the "=" separator
            pos = buffer.IndexOf("=")

            ' With no "=" in the text, IndexOf gives -1, so pos + 1 is 0 and the whole
            ' stripped text is returned. For example, a bare echo "*0100MD" + CRLF yields
            ' "MD". GetParameter relies on this to recognise an echo, so any change here must
            ' keep that case.
            If (pos <> 0) Then
                substr = buffer.Substring(pos + 1)
                ParseParameterResponse = substr
                serialSuccess = True
                ErrMessage = ""
            Else
                ParseParameterResponse = ""
                serialSuccess = False
                ErrMessage = "String: " & buffer & ", expected parameter response."
            End If
        Else
            ParseParameterResponse = ""
            serialSuccess = False
            ErrMessage = "String: " & buffer & ", expected parameter response."
        End If
    End Function

    ' ******************************************************************************
    '   Strips the header and line terminator from a measurement response.
    ' ******************************************************************************
    Private Function ParseMeasurementResponse(ByVal buffer As String) As String
        ' Valid replies start with "*00" and end in CRLF. The 5-character header "*00" + ID
        ' and the CRLF are stripped, e.g. "*0001,101.3" + CRLF gives ",101.3", then "101.3"
        ' once the comma is removed.
        If (buffer.Length >= 7) And (buffer.Substring(0, 3) = "*00") And (buffer.Substring(buffer.Length - 2, 2) = vbNewLine) Then
            ParseMeasurementResponse = buffer.Substring(5, buffer.Length - 7)
            ' Remove a leading comma.
            If (ParseMeasurementResponse.Substring(0, 1) = ",") Then
                ParseMeasurementResponse = ParseMeasurementResponse.Substring(1)
            End If
            serialSuccess = True
            ErrMessage = ""
        Else
            ParseMeasurementResponse = ""
            serialSuccess = False
            ErrMessage = "ParseMeasurementResponse()  String: " & buffer & ", expected parameter response."
        End If
    End Function

    ' ******************************************************************************
    '   Timeout in seconds for responses when a parameter is set or retrieved.
    ' ******************************************************************************
    Private Function CalculateParameterSetGetTimeoutSec() As Double
        ' This uses 10 bits per character and 5 characters per device. For example, 9600 baud
        ' with 2 devices gives 10 / 9600 × 5 × 2 ≈ 0.0104 s, plus 3 s.
        CalculateParameterSetGetTimeoutSec = 1 / baudRate * BITS_PER_CHAR * 5 * maxLoopDevices + 3 ' Transfer time for the loop plus 3 seconds.
    End Function

    ' ******************************************************************************
    '   Requests that a device search in progress stop.
    ' ******************************************************************************
    Public Sub AbortFindDevices()
        abortSearch = True
    End Sub

    ' ******************************************************************************
    ' Returns a sorted list of the available serial port names.
    ' ******************************************************************************
    Public Function AvailableCOMPorts() As ArrayList
        Dim availableCOMs As New ArrayList()
        Dim item As String
        Try
            For Each item In SystemCOMPorts()
                availableCOMs.Add(item)
            Next

            ' Sort compares strings, so "COM10" comes before "COM2".
            availableCOMs.Sort()
            AvailableCOMPorts = availableCOMs

            serialSuccess = True
            ErrMessage = ""
        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message

            Return Nothing
        End Try
    End Function

    ' ******************************************************************************
    ' The names of the system's serial ports. Mono on Unix opens a port name as a path, so
    ' there the ports are the COM<n> entries of the working directory.
    ' ******************************************************************************
    Private Shared Function SystemCOMPorts() As String()
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Return (From entry In IO.Directory.GetFileSystemEntries(".", "COM*") Select IO.Path.GetFileName(entry)).ToArray()
        End If
        Return SerialPort.GetPortNames()
    End Function

    ' ******************************************************************************
    '   Reads a variable length response from the DQ meter for multiple line response
    '   i.e. IF commands - queries.
    ' ******************************************************************************
    Public Function GetIFReport(ByVal Columns As Integer) As String
        Dim strBuffer As String = ""  ' To buffer input data in case of multiple reads.
        Dim lastDataTicks As Long
        Dim LastRead As Date = DateTime.Now
        Dim FirstFlag As Boolean = False
        Dim SleepCount As Integer

        lastDataTicks = LastRead.Ticks()
        ' OpenPort replaces comPort with the object returned by OpenSerialPort, so the
        ' encoding chosen at declaration is applied again here.
        comPort.Encoding = System.Text.Encoding.GetEncoding(28591)

        ' SleepCount is in ticks: 20,000,000 = 2 s, 5,000,000 = 0.5 s, 2,500,000 = 0.25 s,
        ' 1,250,000 = 0.125 s. Case Else leaves 0, and the Baud setter admits only listed
        ' rates.
        Select Case baudRate
            Case 300, 600, 1200
                SleepCount = 20000000
            Case 2400, 4800, 9600
                SleepCount = 5000000
            Case 19200, 38400
                SleepCount = 2500000
            Case 57600, 115200
                SleepCount = 1250000
            Case Else

        End Select

        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetIFReport()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetIFReport()")
                End If
            End If

            ' Reopen the port with a larger read buffer for the report.
            comPort.Close()
            ' SerialPort refuses a ReadBufferSize change while the port is open, which is why
            ' the Close above must stay ahead of this line.
            comPort.ReadBufferSize = 8192
            comPort.Open()

            ' Columns is appended as a number, e.g. ID "01" and 3 give "*0100IF3" + CRLF.
            comPort.Write("*" & deviceID & "00IF" & Columns & vbCrLf)

            serialSuccess = False
            Do
                Application.DoEvents()
                If comPort.BytesToRead <> 0 Then
                    LastRead = DateTime.Now
                    lastDataTicks = LastRead.Ticks()
                    FirstFlag = True
                    Do While comPort.BytesToRead <> 0 'run until buffer is empty
                        strBuffer = strBuffer & Chr(comPort.ReadChar())
                    Loop
                Else
                    ' The report counts as finished after 0.3 s of silence plus SleepCount
                    ' once data has started, e.g. 0.8 s at 9600 baud.
                    If ((FirstFlag = True) And ((DateTime.Now.Ticks - lastDataTicks) > (3000000 + (SleepCount)))) Then
                        serialSuccess = True
                        Exit Do
                    End If
                End If

                ' Before any data arrives, this is the limit for the first byte, e.g. 1 s +
                ' 0.5 s at 9600 baud with the default timeout.
                If (DateTime.Now.Ticks() > (lastDataTicks + CLng(measTimeoutMs) * 10000 + SleepCount)) Then
                    Throw New Exception("Serial timeout")
                End If
            Loop Until serialSuccess = True

            serialSuccess = True        ' Set object global.
            ErrMessage = ""

            Return strBuffer ' Return full string to calling program

        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            Return ""
        End Try
    End Function

    ' ******************************************************************************
    '   Returns True if data arrives at the port without being requested, i.e. a 
    '   device is sending measurements continuously. The data received is returned 
    '   in serialData.
    ' ******************************************************************************
    Public Function CheckForContinuousSerialData(Optional ByRef serialData As String = "") As Boolean
        Dim byteXferTimeSec As Double         ' Time to listen at current baud
        Dim lastDataTicks As Long
        Dim LastRead As Date = DateTime.Now
        lastDataTicks = LastRead.Ticks()
        Try
            ' With maxLoopDevices forced to 10 by StopContinuousSerialData, 9600 baud gives 10
            ' × 20 × 10 / 9600 ≈ 0.21 s plus 0.5 s, about 0.71 s of listening. At 300 baud it
            ' is about 7.2 s.
            byteXferTimeSec = 1 / baudRate * 10 * 20 * maxLoopDevices + 1 / 2
            serialData = ""
            ' Discarding first means only bytes that arrive during the window count as
            ' unrequested output, not leftovers of earlier replies.
            comPort.DiscardInBuffer()
            Do
                ' Collect whatever arrives during the listening time. Mono's ReadExisting waits for
                ' data when none is there, so it is called only when bytes have arrived.
                If comPort.BytesToRead > 0 Then serialData = serialData & comPort.ReadExisting()
                Application.DoEvents()
                LastRead = DateTime.Now
            Loop While LastRead.Ticks() <= lastDataTicks + CLng(byteXferTimeSec * TICKS_PER_SECOND)

            ' Any byte counts, even noise. StopContinuousSerialData decides separately whether
            ' it looks like device frames. Success is set only on failure here, so a normal
            ' return leaves it as it was.
            If serialData.Length > 0 Then
                CheckForContinuousSerialData = True
            Else
                CheckForContinuousSerialData = False
            End If

        Catch ex As Exception
            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            CheckForContinuousSerialData = False
        End Try
    End Function

    ' ******************************************************************************
    ' Timeout in seconds when searching for devices. It is proportional to the 
    ' number of devices in the serial loop and inversely proportional to the baud rate.
    ' ******************************************************************************
    Private Function CalculateFindDevicesTimeoutSec() As Double
        ' This is the same transfer time as above plus 0.5 s, e.g. ≈ 0.51 s at 9600 baud with
        ' 2 devices. The maximum is about 16.8 s (300 baud, 98 devices), which stays within
        ' CInt once the readers convert it to ticks.
        CalculateFindDevicesTimeoutSec = 1 / baudRate * BITS_PER_CHAR * 5 * maxLoopDevices + 1 / 2
    End Function

    ' ******************************************************************************
    ' Searches each baud rate for devices on the serial loop. Element 0 holds the 
    ' baud rate at which devices were found (Nothing if none were found), the other 
    ' elements hold the device IDs.
    ' ******************************************************************************
    Public Function FindDevices(Optional ByRef continuousDataActive As Boolean = False) As String()
        Dim returnValue As String = ""
        Dim devicesDetected As Boolean = False
        Dim devicesFound(0) As String
        Dim baudIndex As Integer
        Dim i As Integer = 0
        Dim returnPos As Integer
        Dim j As Integer
        Dim newPosition As Integer
        Dim response As String
        Dim clusterResponse As String = ""
        Dim answer As Integer = 0
        Dim original As Integer
        original = baudRate

        serialSuccess = True
        ' Cleared so an abort from an earlier search does not end this one at once.
        abortSearch = False
        ' Closing, then opening, starts the search from a known state. A failed open is
        ' reported with element 0 = Nothing.
        ClosePort()
        OpenPort()
        If serialSuccess = False Then
            devicesFound(0) = Nothing
            FindDevices = devicesFound
            returnValue = ErrMessage
            ClosePort()
            ' ClosePort clears ErrMessage, so the open failure's message is saved in
            ' returnValue before the close and put back after it.
            ErrMessage = returnValue
            serialSuccess = False
        Else
            For baudIndex = 0 To baudRates.GetUpperBound(0)
                ' AbortFindDevices can run mid-search because the waits here call
                ' Application.DoEvents, which lets UI events such as a cancel button execute.
                If abortSearch = True Then
                    Exit For
                End If

                findDevicesProgressMessage = "Detecting devices on COM" & comPortNum & " at " & CStr(baudRates(baudIndex)) & " baud."
                ' If an external application set a control for the search status, then update that status.
                If (Not IsNothing(detectDevStatusControl)) Then
                    ' Only a TextBox or Label is updated, and other control types are ignored.
                    ' Refresh repaints immediately, since this loop runs on the UI thread.
                    If (TypeOf (detectDevStatusControl) Is TextBox) Or (TypeOf (detectDevStatusControl) Is Label) Then
                        detectDevStatusControl.Text = "Detecting devices on COM" & comPortNum & " at " & CStr(baudRates(baudIndex)) & " baud."
                        detectDevStatusControl.Refresh()
                    End If
                End If

                ' OpenPort reads baudRate only when it opens the port, so each candidate rate
                ' needs a close, the new rate and a fresh open, in this order.
                ClosePort()
                baudRate = baudRates(baudIndex)
                OpenPort()

                comPort.DiscardInBuffer()
                ' StopContinuousSerialData returns False only when the user declines to set
                ' MD=0, and that ends the whole search.
                If StopContinuousSerialData() = False Then
                    abortSearch = True
                    baudRate = original
                    serialSuccess = False
                    ErrMessage = "FindDevices() aborted."
                    Exit For
                Else
                    ' Ask every device on the loop for its version using the global ID 99.
                    findDevicesTimeoutSec = CalculateFindDevicesTimeoutSec()
                    ' ID 99 addresses every device on the loop at once. FindDevices restores
                    ' baudRate at the end but not deviceID, so afterwards DevID holds "99" or
                    ' the last ID found.
                    deviceID = "99"
                    SendSimpleCommand("VR")
                    ' Waits about 500 ms (50 × 10 ms) for replies to arrive, with DoEvents
                    ' keeping the window responsive.
                    For j = 1 To 50
                        Sleep(10)
                        Application.DoEvents()
                    Next

                    response = Get99CommandResponse("VR")
                    If abortSearch Then
                        baudRate = original
                        serialSuccess = False
                        ErrMessage = "FindDevices() aborted."
                        Exit For
                    Else
                        If Not (response.Length > 0) Then
                            devicesDetected = False
                        ElseIf (response.Substring(0, 3) <> "*00") Then
                            devicesDetected = False
                        Else
                            ' Element 0 carries the rate at which devices answered, because
                            ' baudRate is set back to original before returning.
                            devicesFound(0) = baudRate ' Pass the baudRate to the calling program so that we dont loose it, since we are going to change it before returning.
                            ' Each line of the response holds one device ID, the command echo comes last.
                            returnPos = 1
                            Do
                                Application.DoEvents()
                                i = i + 1
                                newPosition = InStr(returnPos, response, vbCrLf, CompareMethod.Binary)
                                If (newPosition <> 0) Then
                                    clusterResponse = response.Substring(returnPos - 1, newPosition - returnPos)
                                    If (clusterResponse <> "*9900VR") Then
                                        devicesDetected = True
                                        ReDim Preserve devicesFound(i)
                                        devicesFound(i) = clusterResponse.Substring(3, 2)
                                        returnPos = newPosition + 2
                                    End If
                                End If
                                Application.DoEvents()
                            Loop While clusterResponse <> "*9900VR"

                            ' We now need to check the device(s) found for status and apply MD=1 if needed.
                            If devicesFound.GetUpperBound(0) >= 1 Then
                                For j = 1 To devicesFound.GetUpperBound(0)
                                    deviceID = devicesFound(j)
                                    response = GetParameter("MD")

                                    If (IsNumeric(response)) Then
                                        If (CInt(response) > 1) Then
                                            ' Once the user agrees, here or in
                                            ' StopContinuousSerialData,
                                            ' userChoseStopContinuousData stays True, and later
                                            ' devices get MD=1 without a prompt.
                                            If userChoseStopContinuousData = False Then
                                                answer = MsgBox("MD>1 detected.  Set MD=1?", MsgBoxStyle.YesNo)
                                            End If
                                            If (answer = MsgBoxResult.Yes Or userChoseStopContinuousData = True) Then
                                                userChoseStopContinuousData = True
                                                SetParameter("EW", "MD", "1")
                                            Else
                                                baudRate = original
                                                abortSearch = True
                                                serialSuccess = False
                                                ErrMessage = "FindDevices() aborted."
                                                ' This Exit For leaves only the j loop. abortSearch
                                                ' = True then makes element 0 Nothing below.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                    Application.DoEvents()
                                Next j

                                serialSuccess = True        ' Set object global.
                                ErrMessage = ""
                                ' The search stops at the first baud rate where at least one
                                ' device answered.
                                Exit For
                            End If
                        End If
                    End If

                End If
            Next
            ' Callers detect "no devices" by element 0 being Nothing. The array may still hold
            ' IDs after an abort.
            If devicesDetected = False Or abortSearch = True Then
                devicesFound(0) = Nothing
            End If

            ' The port is left closed with the original baud rate, so callers must call
            ' OpenPort again before sending commands.
            ClosePort()
            baudRate = original
            FindDevices = devicesFound
        End If

    End Function

    ' ******************************************************************************
    '   Reads the responses to a VR command sent to the global device ID 99.
    ' ******************************************************************************
    Private Function GetResponse99VR() As String

        Dim strBuffer As String = ""   'To buffer input data in case of multiple reads.
        Dim incorrectBaud As Integer = 0
        Dim lastDataTicks As Long
        lastDataTicks = DateTime.Now.Ticks
        Dim pieces() As String
        Dim pos As Integer

        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetResponse()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetResponse()")
                End If
            End If

            serialSuccess = False
            Do
                'This loop will sit here waiting until the data is ready
                If comPort.BytesToRead <> 0 Then
                    lastDataTicks = DateTime.Now.Ticks
                    'run until buffer is empty
                    Do While comPort.BytesToRead <> 0
                        strBuffer = strBuffer & Chr(comPort.ReadChar())
                        Application.DoEvents()
                    Loop
                End If

                ' The command echo marks the end of the responses.
                If (strBuffer.Length >= 9) AndAlso (strBuffer.Contains("*9900VR" & vbCrLf)) Then
                    serialSuccess = True

                End If

                If (strBuffer.Length > 1) Then
                    'Look for "?" if there is a baud mismatch.
                    incorrectBaud = 0
                    For pos = 0 To (strBuffer.Length - 1)
                        'Sometimes Chr(0) is received in place of "?".
                        If ((strBuffer.Substring(pos, 1) = "?") Or (Asc(strBuffer.Substring(pos, 1)) = 0)) Then
                            incorrectBaud = incorrectBaud + 1
                            If (incorrectBaud > 20) Then
                                strBuffer = ""
                                Exit Do ' Baud discrepancy.
                            End If
                        End If
                    Next pos
                End If

                If (DateTime.Now.Ticks() > (lastDataTicks + CInt(findDevicesTimeoutSec * TICKS_PER_SECOND))) Then
                    'Comm port timed out so just kick out
                    Throw New Exception("Serial timeout")
                End If

            Loop Until serialSuccess = True Or abortSearch = True

            If abortSearch = True Then
                GetResponse99VR = ""
                serialSuccess = False
                Exit Function

            Else
                If strBuffer <> "" Then
                    ' The same filter as in Get99CommandResponse, fixed to VR.
                    pieces = strBuffer.Split(New Char() {"*"c})
                    strBuffer = ""
                    For Each piece As String In pieces

                        If (piece.Length >= 7) AndAlso (piece.Substring(4, 2).ToUpper = "VR") Then
                            'VR
                            strBuffer = strBuffer & "*" & piece
                        End If
                    Next
                End If
                GetResponse99VR = strBuffer ' Return responses to calling program

            End If

        Catch ex As Exception

            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            GetResponse99VR = ""

        End Try

    End Function

    ' ******************************************************************************
    '   Detects devices that send data continuously and, if the user agrees, sets 
    '   MD=0 on each of them. Returns False if the user declines.
    ' ******************************************************************************
    Public Function StopContinuousSerialData() As Boolean

        Dim pos As Integer
        Dim serialData As String = ""
        Dim moreresponse As Boolean
        Dim i As Integer = 0
        Dim ThisSlave As String
        Dim StopSlaves As String = ""
        Dim savedMaxLoopDevices As Integer = maxLoopDevices
        ' The listening window in CheckForContinuousSerialData scales with maxLoopDevices, so
        ' it is sized here for 10 devices whatever loop size is configured. Every return below
        ' restores the saved value. A new exit path must do the same, or
        ' MaxDevicesInSerialLoop reports 10 afterwards.
        maxLoopDevices = 10

        If (CheckForContinuousSerialData(serialData)) Then

            ' Data without a "*00" frame and a CRLF is not asked about, and the method still
            ' returns True.
            If (serialData.Contains("*00") And serialData.Contains(vbCrLf)) Then
                Dim answer As MsgBoxResult

                answer = MsgBox("Continuous serial data received.  Set MD=0?", MsgBoxStyle.YesNo)
                If (answer = MsgBoxResult.Yes) Then
                    userChoseStopContinuousData = True
                    i = 1
                    Do
                        pos = serialData.IndexOf("*")
                        If (pos <> -1) Then
                            serialData = serialData.Substring(pos, (serialData.Length - (pos)))
                            If (serialData.Contains(vbCrLf) And (serialData.Length >= 5)) Then
                                Dim strSplit As String = serialData.Substring(0, serialData.IndexOf(vbCrLf))

                                ' Dropping the leading "*" makes the next IndexOf find the
                                ' following frame instead of this one again.
                                serialData = serialData.Substring(1)

                                ' Device output lines begin "*00" followed by the
                                ' two-character ID at positions 3 and 4, e.g. "*0003..." gives
                                ' "03". Other lines only trigger another listening pass.
                                If (strSplit.Substring(0, 3) = "*00") Then
                                    ThisSlave = strSplit.Substring(3, 2)
                                    ' StopSlaves holds the IDs already handled, in the form
                                    ' "01|03|", so each device is sent MD=0 once per listening
                                    ' pass.
                                    If Not StopSlaves.Contains(ThisSlave) Then
                                        deviceID = ThisSlave
                                        Dim setResponse As String = SetParameter("EW", "MD", "0")

                                        ' SetParameter returns the value of the line it read. If
                                        ' that was not this device's MD=0 reply, one more line is
                                        ' read to take it off the port. Its content is not used.
                                        If setResponse <> "0" Then
                                            setResponse = GetResponse()
                                        End If
                                        StopSlaves = StopSlaves & deviceID & "|"
                                    End If
                                Else
                                    moreresponse = True
                                End If

                            Else
                                moreresponse = True
                            End If
                        Else
                            moreresponse = True
                        End If
                        Application.DoEvents()
                        ' i counts passes. Re-listening happens only while i is 1 or 2, and
                        ' the loop ends when a re-listen hears nothing or i passes 3. Clearing
                        ' StopSlaves lets a device that is still streaming be sent MD=0 again.
                        If moreresponse Then
                            If i < 3 Then
                                comPort.DiscardInBuffer()
                                If Not CheckForContinuousSerialData(serialData) Then
                                    Exit Do
                                End If
                                StopSlaves = ""
                            End If
                            i = i + 1
                            If i > 3 Then
                                Exit Do
                            End If
                        End If
                    Loop

                Else
                    ' Cleared on decline, so FindDevices asks again before changing MD on any
                    ' device.
                    userChoseStopContinuousData = False
                    maxLoopDevices = savedMaxLoopDevices
                    Return False
                End If

            End If

        Else
            maxLoopDevices = savedMaxLoopDevices
            Return True     ' Nothing found, so consider this all OK
        End If
        maxLoopDevices = savedMaxLoopDevices
        Return True
    End Function

    ' ******************************************************************************
    '   Reads a variable length response from the DQ meter for any 99xx command and answer.
    ' ******************************************************************************
    Public Function Get99CommandResponse(ByVal Command As String) As String

        Dim strBuffer As String = ""   'To buffer input data in case of multiple reads.
        Dim incorrectBaud As Integer = 0
        Dim lastDataTicks As Long
        lastDataTicks = DateTime.Now.Ticks
        Dim pieces() As String
        Dim pos As Integer

        Try
            If comPort Is Nothing Then
                Throw New Exception("Must open COM port prior to calling GetResponse()")
            Else
                If comPort.IsOpen = False Then
                    Throw New Exception("Must open COM port prior to calling GetResponse()")
                End If
            End If

            serialSuccess = False
            Do
                'This loop will sit here waiting until the data is ready
                If comPort.BytesToRead <> 0 Then
                    lastDataTicks = DateTime.Now.Ticks
                    'run until buffer is empty
                    Do While comPort.BytesToRead <> 0
                        strBuffer = strBuffer & Chr(comPort.ReadChar())
                        Application.DoEvents()
                    Loop
                End If

                ' The command echo at the end of a complete line marks the end of the responses.
                If (strBuffer.Length >= 9) AndAlso (strBuffer.Contains("*9900" & Command) And strBuffer.Substring(strBuffer.Length - 2, 2) = vbNewLine) Then
                    serialSuccess = True

                End If

                If (strBuffer.Length > 1) Then
                    'Look for "?" if there is a baud mismatch.
                    incorrectBaud = 0
                    For pos = 0 To (strBuffer.Length - 1)
                        'Sometimes Chr(0) is received in place of "?".
                        If ((strBuffer.Substring(pos, 1) = "?") Or (Asc(strBuffer.Substring(pos, 1)) = 0)) Then
                            incorrectBaud = incorrectBaud + 1
                            If (incorrectBaud > 20) Then
                                ' On a rate mismatch the reply is emptied and Success stays
                                ' False. FindDevices treats the empty reply as no devices at
                                ' this rate.
                                strBuffer = ""
                                Exit Do ' Baud discrepancy.
                            End If
                        End If
                    Next pos
                End If

                If (DateTime.Now.Ticks() > (lastDataTicks + CInt(findDevicesTimeoutSec * TICKS_PER_SECOND))) Then
                    'Comm port timed out so just kick out
                    Throw New Exception("Serial timeout")
                End If

                Application.DoEvents()

            Loop Until serialSuccess = True Or abortSearch = True

            ' abortSearch is set by AbortFindDevices during the DoEvents calls above.
            If abortSearch = True Then
                Get99CommandResponse = ""
                serialSuccess = False
                Exit Function

            Else
                If strBuffer <> "" Then
                    ' Splitting on "*" leaves an empty first piece and one piece per line.
                    ' Only pieces with the command at positions 4 and 5, such as "0001VR..."
                    ' or "9900VR", are kept, and each gets its "*" back.
                    pieces = strBuffer.Split(New Char() {"*"c})
                    strBuffer = ""
                    For Each piece As String In pieces

                        If (piece.Length >= 7) AndAlso (piece.Substring(4, 2).ToUpper = Command.ToUpper()) Then
                            strBuffer = strBuffer & "*" & piece
                        End If
                    Next
                End If
                Get99CommandResponse = strBuffer ' Return responses to calling program

            End If

        Catch ex As Exception

            serialSuccess = False        ' Set object global.
            ErrMessage = ex.Message
            Get99CommandResponse = ""

        End Try

    End Function

    ' ******************************************************************************
    ' Returns the number of bytes yet to be read.
    ' ******************************************************************************
    Public Function BytesToRead() As Long
        Return comPort.BytesToRead
    End Function

    ' ******************************************************************************
    ' Returns the value of one char from the serial buffer.
    ' ******************************************************************************
    Public Function ReadChar() As Integer
        Return comPort.ReadChar()
    End Function

#End Region    '----------END CLASS METHODS----------


End Class
