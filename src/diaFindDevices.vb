''' <summary>
''' Dialog that lists the machine's COM ports, searches the chosen port for devices through a
''' DQSerialIO instance, and lets the operator pick one of the IDs found. Load fills the port list,
''' Find Device runs the search and fills the list box, and Select Device or a double-click stores
''' the chosen ID and closes the form. Callers then read DeviceID, DeviceBaudRate and
''' NumDevicesFound, which come from the devicesFound array and selectedDeviceID left by the last
''' search and selection.
''' </summary>
Public Class diaFindDevices
    Private searchCancelled As Boolean = False
    Private portNum As Integer
    Private NumberOfDevicesFound As Integer = 0
    Private selectedDeviceID As String

    ''' <summary>
    ''' Result of the last search: element 0 holds the baud rate, or Nothing when no device
    ''' answered, and elements 1 to the upper bound hold one device ID each.
    ''' </summary>
    Private devicesFound() As String
    Private comPort As New DQSerialIO

    Public Property PortNumber() As Integer
        Get
            PortNumber = comPort.PortNum
        End Get
        Set(ByVal value As Integer)
            comPort.PortNum = value
        End Set
    End Property

    Public ReadOnly Property DeviceBaudRate As Integer
        Get
            If devicesFound Is Nothing Then
                Return 0
            Else
                ' An upper bound of 0 means only the baud slot exists and no ID came back, so no
                ' rate is reported.
                If devicesFound.GetUpperBound(0) = 0 Then
                    Return 0
                Else
                    Return CInt(devicesFound(0))
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' device ID of the found object selected by the operator
    ''' </summary>
    Public ReadOnly Property DeviceID As String
        Get
            If devicesFound Is Nothing Then
                Return Nothing
            Else
                If devicesFound.GetUpperBound(0) = 0 Then
                    Return Nothing
                Else
                    Return selectedDeviceID
                End If
            End If
        End Get
    End Property

    Public WriteOnly Property HeadingText() As String
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Public WriteOnly Property TitleText() As String
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Public ReadOnly Property NumDevicesFound() As Integer
        Get
            NumDevicesFound = NumberOfDevicesFound
        End Get
    End Property

    Private Sub diaFindDevices_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnCancel.Enabled = False

        ' The port is opened only around AvailableCOMPorts and closed again before the list is
        ' shown.
        comPort.OpenPort()
        Dim ports As Collections.ArrayList = comPort.AvailableCOMPorts()
        comPort.ClosePort()

        For Each Item As String In ports
            cboComPort.Items.Add(Item)
        Next

        If cboComPort.Items.Count > 0 Then
            cboComPort.Text = cboComPort.Items(0).ToString
        Else
            MsgBox("No COM ports available.")
        End If
        btnFindDevice.Enabled = cboComPort.Items.Count > 0

        ' From here on txtStatus is handed to the DQSerialIO object as its status control for
        ' FindDevices.
        comPort.FindDevicesStatusControl = txtStatus
    End Sub

    Private Sub btnFindDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindDevice.Click
        Dim i As Integer

        NumberOfDevicesFound = 0
        ' Cleared here, so neither an earlier cancelled search nor a Cancel pressed while no
        ' search ran counts against this one.
        searchCancelled = False
        txtStatus.Clear()
        lstDevicesFound.Items.Clear()
        btnFindDevice.Enabled = False
        btnSelectDevice.Enabled = False
        btnCancel.Enabled = True
        cboComPort.Enabled = False

        ' Port names are expected as COM plus a number; Substring(3) keeps the digits, so COM12
        ' gives port 12.
        comPort.PortNum = CInt(cboComPort.Text.Substring(3))
        devicesFound = comPort.FindDevices(False)

        If Not searchCancelled Then
            If devicesFound(0) Is Nothing Then
                txtStatus.Text = "No devices found on " & cboComPort.Text
                btnFindDevice.Enabled = True
                btnCancel.Enabled = True
                cboComPort.Enabled = True
                Exit Sub
            End If

            txtStatus.Text = "Devices found on " & cboComPort.Text & ".  Please select device."
            ' Index 0 is skipped because it holds the baud rate; each ID is shown with the
            ' four-character "ID: " prefix that the selection handlers strip again.
            For i = 1 To devicesFound.GetUpperBound(0)
                lstDevicesFound.Items.Add("ID: " & devicesFound(i))
                NumberOfDevicesFound = NumberOfDevicesFound + 1
            Next

            portNum = CInt(cboComPort.Text.Substring(3))
        Else
            txtStatus.Text = "Search cancelled."
        End If

        btnFindDevice.Enabled = True
        btnCancel.Enabled = True
        cboComPort.Enabled = True
    End Sub

    Private Sub btnSelectDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDevice.Click
        ' Substring(4) removes the "ID: " prefix, so "ID: 17" stores "17". This button is enabled
        ' only by a selection change and disabled when a search starts.
        selectedDeviceID = lstDevicesFound.Items(lstDevicesFound.SelectedIndex).ToString.Substring(4)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        comPort.AbortFindDevices()
        ' Read by btnFindDevice_Click once FindDevices returns, and cleared when a search starts.
        searchCancelled = True
    End Sub

    Private Sub lstDevicesFound_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDevicesFound.DoubleClick
        ' A double-click with no item selected stores nothing and leaves the form open.
        If lstDevicesFound.SelectedIndex < 0 Then
            Exit Sub
        End If
        selectedDeviceID = lstDevicesFound.Items(lstDevicesFound.SelectedIndex).ToString.Substring(4)
        Me.Close()
    End Sub

    Private Sub lstDevicesFound_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDevicesFound.SelectedIndexChanged
        btnSelectDevice.Enabled = True
    End Sub
End Class
