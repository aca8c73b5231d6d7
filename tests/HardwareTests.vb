Imports HardMonLib

''' <summary>
''' HardMonLib's Hardware on test repositories: the tree Form1 walks, Max, and missing data.
''' </summary>
Public Class HardwareTests
    ''' <summary>
    ''' Assumes the tree is exactly one computer holding exactly one board; Single throws if either
    ''' level has another count, so a change in tree shape fails every test that calls this.
    ''' </summary>
    Private Shared Function Devices(hardware As Hardware) As List(Of Hardware.HardwareNode)
        Dim board = DirectCast(hardware.GetAllHardwareData().Single().Children.Single(), Hardware.HardwareNode)
        Return board.Children.Cast(Of Hardware.HardwareNode)().ToList()
    End Function

    ''' <summary>
    ''' Every sensor as "device type/category/sensor=value|max".
    ''' </summary>
    Private Shared Function Sensors(hardware As Hardware) As List(Of String)
        ' Flattens device, category and sensor into one string each, in tree order; a sensor with
        ' an empty Max leaves nothing after the bar, as the Chemistry and Manufacturer entries
        ' expect.
        Return (From device In Devices(hardware)
                From category In device.Children.Cast(Of Hardware.SensorCategoryNode)()
                From sensor In category.Children
                Select device.HardwareType & "/" & category.CategoryName & "/" & sensor.SensorName & "=" & sensor.Value & "|" & sensor.Max).ToList()
    End Function

    <Fact>
    Public Sub GetAllHardwareData_GivesComputerBoardDevicesAndSensorsInTheirUnits()
        UseRepository()
        Dim computer = New Hardware().GetAllHardwareData().Single()
        Assert.Equal(Environment.MachineName, computer.Name)
        Dim board = DirectCast(computer.Children.Single(), Hardware.HardwareNode)
        Assert.Equal("mainboard", board.HardwareType)
        Assert.Equal("Generic Computer Co. GC-14 Mainboard", board.Name)
        ' Assert.Equal compares the sequences element by element, so this also fixes the order of
        ' devices, of categories within a device and of sensors within a category.
        Assert.Equal({
            "cpu/Clocks/Core Clock=2400 MHz|2400 MHz", "cpu/Loads/CPU Total=12 %|12 %", "cpu/Temperatures/Thermal Zone 1=45.1 °C|45.1 °C",
            "gpu/Memory/GPU Memory=1024 MB|1024 MB",
            "ram/Loads/Memory=43.2 %|43.2 %", "ram/Memory/Used Memory=6.85 GB|6.85 GB", "ram/Memory/Available Memory=9.00 GB|9.00 GB",
            "hdd/Memory/Capacity=512.1 GB|512.1 GB",
            "battery/Loads/Charge Level=76 %|76 %", "battery/Power/Charge Rate=15000 mW|15000 mW", "battery/Power/Discharge Rate=0 mW|0 mW",
            "battery/Voltages/Voltage=12.15 V|12.15 V", "battery/Other/Chemistry=Lithium-ion|", "battery/Other/Manufacturer=Generic Power Co.|",
            "battery/Other/Design Capacity=42000 mWh|42000 mWh", "battery/Other/Health=92.0 %|92.0 %",
            "network/Other/Download=15.0 KB/s|15.0 KB/s", "network/Other/Upload=2.0 KB/s|2.0 KB/s"}, Sensors(New Hardware()))
    End Sub

    <Fact>
    Public Sub Max_KeepsTheHighestValueReadAndStartsAgainWithANewHardware()
        UseRepository()
        Dim hardware As New Hardware()
        ' Each Sensors call reads the repository again through the same instance: 12 becomes 55,
        ' so the value and Max are both 55.
        EditRepository(Function(t) t.Replace("LoadPercentage=12", "LoadPercentage=55"))
        Assert.Contains("cpu/Loads/CPU Total=55 %|55 %", Sensors(hardware))
        EditRepository(Function(t) t.Replace("LoadPercentage=55", "LoadPercentage=20"))
        ' With the value now 20, this instance keeps 55 as Max.
        Assert.Contains("cpu/Loads/CPU Total=20 %|55 %", Sensors(hardware))
        ' A fresh Hardware has seen only 20, so its Max is 20.
        Assert.Contains("cpu/Loads/CPU Total=20 %|20 %", Sensors(New Hardware()))
    End Sub

    <Fact>
    Public Sub MissingInstancesPropertiesAndValues_LeaveTheirDeviceCategoryOrSensorOut()
        ' Without removes the Battery and VideoController classes, so the battery and gpu devices
        ' go. Blanking the load property drops the whole cpu Loads category. An empty
        ' BytesSentPersec drops only Upload.
        UseRepository(Function(t) Without(Without(t, "Battery"), "VideoController").Replace("LoadPercentage=12", "").Replace("BytesSentPersec=2048", "BytesSentPersec="))
        Dim hardware As New Hardware()
        Assert.Equal({"cpu", "ram", "hdd", "network"}, Devices(hardware).Select(Function(d) d.HardwareType))
        Dim found = Sensors(hardware)
        Assert.DoesNotContain(found, Function(s) s.StartsWith("cpu/Loads/"))
        Assert.DoesNotContain(found, Function(s) s.StartsWith("network/Other/Upload"))
        ' Download still comes from the same network instance, so only the emptied sensor is left
        ' out.
        Assert.Contains("network/Other/Download=15.0 KB/s|15.0 KB/s", found)
    End Sub
End Class
