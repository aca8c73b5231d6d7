''' <summary>
''' Reads the computer's devices and sensors from WMI as a tree: computer, board, devices, sensor
''' categories, sensors. Each call reads WMI afresh; Max is the highest value this instance has
''' read for a sensor, so a new Hardware starts again.
''' </summary>
Public Class Hardware
    ''' <summary>
    ''' Highest value read so far, keyed "device\category\sensor" and kept for the life of this
    ''' instance; two devices with the same name share one key and so one Max.
    ''' </summary>
    Private ReadOnly maxValues As New Dictionary(Of String, Double)

    Public Class HardwareNode
        Public Property Name As String
        Public Property HardwareType As String
        ''' <summary>
        ''' On the computer and the board this holds HardwareNode children. On a device it holds
        ''' only SensorCategoryNode children, because CategoryOf casts every child of a device to
        ''' that type.
        ''' </summary>
        Public ReadOnly Property Children As New List(Of Object)
    End Class

    Public Class SensorCategoryNode
        Public Property CategoryName As String
        Public ReadOnly Property Children As New List(Of Sensor)
    End Class

    Public Class Sensor
        Public Property SensorName As String
        Public Property Value As String
        ''' <summary>
        ''' Value and Max are formatted text that ends with the unit; entries added by AddText have
        ''' an empty Max.
        ''' </summary>
        Public Property Max As String
    End Class

    ''' <summary>
    ''' Devices go under the board in this order: processors, video controllers, one memory device
    ''' per OS instance, disks, batteries, then network interfaces; the result is a one-item list
    ''' holding the computer.
    ''' </summary>
    Public Function GetAllHardwareData() As List(Of HardwareNode)
        Dim computer As New HardwareNode With {.Name = Environment.MachineName, .HardwareType = "computer"}
        ' With no Win32_BaseBoard instance, At gives Nothing, both Text calls give Nothing, and
        ' the board's name trims to an empty string.
        Dim baseBoard = At(Query("root\cimv2", "Win32_BaseBoard"), 0)
        Dim board As New HardwareNode With {.HardwareType = "mainboard",
            .Name = (Text(baseBoard, "Manufacturer") & " " & Text(baseBoard, "Product")).Trim()}
        computer.Children.Add(board)

        ' Read once and added under every processor, so each CPU lists all thermal zones, numbered
        ' from 1.
        Dim thermalZones = Query("root\wmi", "MSAcpi_ThermalZoneTemperature")
        For Each cpu In Query("root\cimv2", "Win32_Processor")
            Dim device = AddDevice(board, Text(cpu, "Name"), "cpu")
            AddSensor(device, "Clocks", "Core Clock", Number(cpu, "CurrentClockSpeed"), "MHz", 0)
            AddSensor(device, "Loads", "CPU Total", Number(cpu, "LoadPercentage"), "%", 0)
            For i As Integer = 0 To thermalZones.Count - 1
                ' CurrentTemperature is in tenths of a kelvin: 3182 gives 318.2 − 273.15 ≈ 45.05
                ' °C. An unreadable value stays Nothing through the nullable arithmetic, and
                ' AddSensor drops it.
                AddSensor(device, "Temperatures", "Thermal Zone " & (i + 1), Number(thermalZones(i), "CurrentTemperature") / 10 - 273.15, "°C", 1)
            Next
        Next

        For Each gpu In Query("root\cimv2", "Win32_VideoController")
            Dim device = AddDevice(board, Text(gpu, "Name"), "gpu")
            ' Bytes to MB by 1048576: 2147483648 gives 2048 MB.
            AddSensor(device, "Memory", "GPU Memory", Number(gpu, "AdapterRAM") / 1048576, "MB", 0)
        Next

        For Each os In Query("root\cimv2", "Win32_OperatingSystem")
            Dim totalKB = Number(os, "TotalVisibleMemorySize")
            Dim freeKB = Number(os, "FreePhysicalMemory")
            Dim device = AddDevice(board, "Generic Memory", "ram")
            ' The OS reports kilobytes. With 16000000 total and 4000000 free, load is 75.0 %, used
            ' is 12000000 / 1048576 ≈ 11.44 GB and available ≈ 3.81 GB. A zero total gives NaN or
            ' an infinity, which AddSensor drops.
            AddSensor(device, "Loads", "Memory", (totalKB - freeKB) / totalKB * 100, "%", 1)
            AddSensor(device, "Memory", "Used Memory", (totalKB - freeKB) / 1048576, "GB", 2)
            AddSensor(device, "Memory", "Available Memory", freeKB / 1048576, "GB", 2)
        Next

        For Each disk In Query("root\cimv2", "Win32_DiskDrive")
            Dim device = AddDevice(board, Text(disk, "Model"), "hdd")
            ' Decimal gigabytes: 512105932800 bytes gives 512.1 GB.
            AddSensor(device, "Memory", "Capacity", Number(disk, "Size") / 1000000000.0, "GB", 1)
        Next

        Dim batteries = Query("root\cimv2", "Win32_Battery")
        Dim statuses = Query("root\wmi", "BatteryStatus")
        Dim staticData = Query("root\wmi", "BatteryStaticData")
        Dim fullCharged = Query("root\wmi", "BatteryFullChargedCapacity")
        ' The four classes are paired by index; where a root\wmi class has fewer instances, At
        ' gives Nothing and the sensors drawn from it are left out.
        For i As Integer = 0 To batteries.Count - 1
            Dim device = AddDevice(board, Text(batteries(i), "Name"), "battery")
            Dim status = At(statuses, i)
            Dim designed = Number(At(staticData, i), "DesignedCapacity")
            AddSensor(device, "Loads", "Charge Level", Number(batteries(i), "EstimatedChargeRemaining"), "%", 0)
            AddSensor(device, "Power", "Charge Rate", Number(status, "ChargeRate"), "mW", 0)
            AddSensor(device, "Power", "Discharge Rate", Number(status, "DischargeRate"), "mW", 0)
            ' Millivolts to volts: 12600 gives 12.60 V.
            AddSensor(device, "Voltages", "Voltage", Number(status, "Voltage") / 1000, "V", 2)
            AddText(device, "Other", "Chemistry", ChemistryName(Text(batteries(i), "Chemistry")))
            AddText(device, "Other", "Manufacturer", Text(At(staticData, i), "ManufactureName"))
            AddSensor(device, "Other", "Design Capacity", designed, "mWh", 0)
            ' Full charge over design capacity: 38640 / 42000 × 100 = 92.0 %. A missing or zero
            ' design capacity yields Nothing, NaN or an infinity, so no Health entry is added.
            AddSensor(device, "Other", "Health", Number(At(fullCharged, i), "FullChargedCapacity") / designed * 100, "%", 1)
        Next

        For Each adapter In Query("root\cimv2", "Win32_PerfFormattedData_Tcpip_NetworkInterface")
            Dim device = AddDevice(board, Text(adapter, "Name"), "network")
            ' Bytes per second over 1024: 51200 gives 50.0 KB/s.
            AddSensor(device, "Other", "Download", Number(adapter, "BytesReceivedPersec") / 1024, "KB/s", 1)
            AddSensor(device, "Other", "Upload", Number(adapter, "BytesSentPersec") / 1024, "KB/s", 1)
        Next

        Return New List(Of HardwareNode) From {computer}
    End Function

    Private Shared Function AddDevice(board As HardwareNode, name As String, hardwareType As String) As HardwareNode
        Dim device As New HardwareNode With {.Name = name, .HardwareType = hardwareType}
        board.Children.Add(device)
        Return device
    End Function

    ''' <summary>
    ''' A value that could not be read (Nothing, or not a finite number) leaves the sensor out.
    ''' </summary>
    Private Sub AddSensor(device As HardwareNode, category As String, name As String, value As Double?, unit As String, decimals As Integer)
        If Not value.HasValue OrElse Double.IsNaN(value.Value) OrElse Double.IsInfinity(value.Value) Then Return
        Dim key As String = device.Name & "\" & category & "\" & name
        Dim max As Double = value.Value
        ' Max only grows within this instance: readings 12, 55, 20 give Max 12, 55, 55.
        If maxValues.ContainsKey(key) Then max = Math.Max(max, maxValues(key))
        maxValues(key) = max
        ' Both strings use the current culture's number format with the given decimals, so 2400
        ' with 0 decimals and unit MHz reads "2400 MHz".
        CategoryOf(device, category).Children.Add(New Sensor With {.SensorName = name,
            .Value = value.Value.ToString("F" & decimals) & " " & unit, .Max = max.ToString("F" & decimals) & " " & unit})
    End Sub

    Private Shared Sub AddText(device As HardwareNode, category As String, name As String, text As String)
        ' A Nothing text leaves the entry out, as happens when ChemistryName gets no code.
        If text Is Nothing Then Return
        CategoryOf(device, category).Children.Add(New Sensor With {.SensorName = name, .Value = text, .Max = ""})
    End Sub

    Private Shared Function CategoryOf(device As HardwareNode, name As String) As SensorCategoryNode
        ' Categories keep the order in which they were first asked for, so a battery shows Loads,
        ' Power, Voltages, Other.
        For Each category As SensorCategoryNode In device.Children
            If category.CategoryName = name Then Return category
        Next
        Dim added As New SensorCategoryNode With {.CategoryName = name}
        device.Children.Add(added)
        Return added
    End Function

    ''' <summary>
    ''' A class that the machine does not have, or may not be read, gives no instances.
    ''' </summary>
    Private Shared Function Query(scope As String, wmiClass As String) As List(Of ManagementObject)
        Dim found As New List(Of ManagementObject)
        ' Any exception ends the query quietly; instances added before it are still returned.
        Try
            Using searcher As New ManagementObjectSearcher(scope, "SELECT * FROM " & wmiClass), instances As ManagementObjectCollection = searcher.Get()
                For Each instance As ManagementObject In instances
                    found.Add(instance)
                Next
            End Using
        Catch ex As Exception
        End Try
        Return found
    End Function

    Private Shared Function At(instances As List(Of ManagementObject), index As Integer) As ManagementObject
        Return If(index < instances.Count, instances(index), Nothing)
    End Function

    ''' <summary>
    ''' A missing instance or property, or an empty value, gives Nothing.
    ''' </summary>
    Private Shared Function Text(instance As ManagementObject, propertyName As String) As String
        If instance Is Nothing Then Return Nothing
        Try
            ' Convert.ToString turns a Nothing property value into an empty string, which becomes
            ' Nothing below; reading a property the instance lacks throws and is caught.
            Dim value As String = Convert.ToString(instance(propertyName)).Trim()
            Return If(value = "", Nothing, value)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Shared Function Number(instance As ManagementObject, propertyName As String) As Double?
        Dim result As Double
        ' TryParse fails on a Nothing text, so a missing value gives Nothing; parsing uses the
        ' invariant culture.
        If Double.TryParse(Text(instance, propertyName), NumberStyles.Float, CultureInfo.InvariantCulture, result) Then Return result
        Return Nothing
    End Function

    ''' <summary>
    ''' Win32_Battery Chemistry codes.
    ''' </summary>
    Private Shared Function ChemistryName(code As String) As String
        ' Any code not listed gives "Unknown"; Nothing stays Nothing, so AddText leaves out the
        ' Chemistry entry.
        Select Case code
            Case Nothing : Return Nothing
            Case "3" : Return "Lead Acid"
            Case "4" : Return "Nickel Cadmium"
            Case "5" : Return "Nickel Metal Hydride"
            Case "6" : Return "Lithium-ion"
            Case "7" : Return "Zinc air"
            Case "8" : Return "Lithium Polymer"
            Case "1" : Return "Other"
            Case Else : Return "Unknown"
        End Select
    End Function
End Class
