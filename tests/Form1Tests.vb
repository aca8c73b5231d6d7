Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports HardMon
Imports SensorNode = HardMon.Form1.SensorNode

''' <summary>
''' The main window's jobs, driven as a user drives them, on the sample laptop's repository.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' Names from the sample repository that the tree should show for the board, the processor and
    ''' the battery.
    ''' </summary>
    Private Const Board As String = "Generic Computer Co. GC-14 Mainboard"
    Private Const Cpu As String = "Generic 4-Core Mobile Processor @ 2.40GHz"
    Private Const Battery As String = "Sample Battery"
    ''' <summary>
    ''' Set by Start and closed by Run. It outlives one Run, so in a test with two Runs the second
    ''' Start replaces it.
    ''' </summary>
    Private form As Form1

    Private Shared ReadOnly Property Settings As Global.HardMon.My.MySettings
        Get
            Return Global.HardMon.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Both settings are written before Form1 is made so that it starts from them. The test then
    ''' waits for full opacity, the point where the tests treat the window as started.
    ''' </summary>
    Private Sub Start(Optional ontop As String = "", Optional gridstyle As String = "")
        Settings.ontop = ontop
        Settings.gridstyle = gridstyle
        form = New Form1()
        form.Show()
        WaitFor(Function() form.Opacity = 1)
    End Sub

    ''' <summary>
    ''' Root's first row is the computer; its first model child is the mainboard, whose children are
    ''' the devices in the order Hardware adds them.
    ''' </summary>
    Private Function Devices() As List(Of SensorNode)
        Dim computer = DirectCast(form.TreeViewAdv1.Root.Children(0).Tag, SensorNode)
        Return computer.Nodes(0).Nodes.Cast(Of SensorNode)().ToList()
    End Function

    ''' <summary>
    ''' Single fails the test when a name is missing or repeated, so two devices with one name
    ''' cannot be told apart here.
    ''' </summary>
    Private Function Sensor(device As String, category As String, name As String) As SensorNode
        Dim node As Node = Devices().Single(Function(d) d.Name = device)
        node = node.Nodes.Cast(Of SensorNode)().Single(Function(c) c.Name = category)
        Return node.Nodes.Cast(Of SensorNode)().Single(Function(s) s.Name = name)
    End Function

    ''' <summary>
    ''' Runs a test on a thread of its own and closes its window there: under Mono a second main
    ''' window made on the thread of a closed one never gets its handle back after a ShowInTaskbar
    ''' change.
    ''' </summary>
    Private Sub Run(test As Action)
        ' The Finally closes the window even when an assertion fails, unless the test has already
        ' closed or disposed it.
        OnOwnThread(Sub()
                        Try
                            test()
                        Finally
                            If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub Start_ShowsTheMachineTreeAndWritesTheBatteryReport()
        Run(Sub()
                UseRepository()
                File.Delete(ReportPath())
                Start()
                Assert.Equal("HardMon 2.1 (" & Environment.MachineName & ")", form.Text)
                ' The report was deleted just before Start, so finding its serial number shows
                ' that start-up wrote it anew.
                Assert.Contains("<span class=""label"">SERIAL NUMBER</span></td><td>SB-0001-2468", File.ReadAllText(ReportPath()))
                Dim computer = DirectCast(form.TreeViewAdv1.Root.Children(0).Tag, SensorNode)
                Assert.Equal(Environment.MachineName, computer.Name)
                Assert.Equal(Board, DirectCast(computer.Nodes(0), SensorNode).Name)
                Assert.Equal({Cpu, "Generic Integrated Graphics", "Generic Memory", "Generic NVMe SSD 512GB", Battery, "Generic Wireless Network Adapter"},
                             Devices().Select(Function(d) d.Name))
                ' Values carry a space before the unit, and the first thermal zone's Max is
                ' already set by the first reading.
                Assert.Equal("76 %", Sensor(Battery, "Loads", "Charge Level").Value)
                Assert.Equal("45.1 °C", Sensor(Cpu, "Temperatures", "Thermal Zone 1").Max)
                ' The splash window must be gone once the main window is fully shown.
                Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmFlash)
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_PicksIconsByDeviceTypeCategoryAndSensorName()
        Run(Sub()
                UseRepository()
                Start()
                ' Device icons follow the device types, in the order cpu, gpu, ram, hdd, battery,
                ' network.
                Assert.Equal({IconChange.icpu, IconChange.igpu, IconChange.iram, IconChange.ihdd, IconChange.ibattery, IconChange.inetwork},
                             Devices().Select(Function(d) d.Icon))
                Dim categories = Devices().Single(Function(d) d.Name = Battery).Nodes.Cast(Of SensorNode)()
                Assert.All(categories, Sub(c) Assert.True(c.IsCategory))
                ' The battery's categories come in the order Hardware first adds them, and Other
                ' takes the generic device icon.
                Assert.Equal({IconChange.sload, IconChange.spower, IconChange.svoltage, IconChange.iother}, categories.Select(Function(c) c.Icon))
                Assert.Same(IconChange.spercent, Sensor(Battery, "Loads", "Charge Level").Icon)
                Assert.Same(IconChange.schargerate, Sensor(Battery, "Power", "Charge Rate").Icon)
                Assert.Same(IconChange.sdischargerate, Sensor(Battery, "Power", "Discharge Rate").Icon)
                Assert.Same(IconChange.sdesigncapacity, Sensor(Battery, "Other", "Design Capacity").Icon)
                ' Icons are chosen by sensor name, not by category: Charge Level under Loads has
                ' one, while CPU Total under Loads gets none.
                Assert.Null(Sensor(Cpu, "Loads", "CPU Total").Icon)
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_RestoresOnTopAndGridLinesAndDefaultsToBoth()
        Run(Sub()
                UseRepository()
                ' The settings hold menu item text, so "Yes" and "Vertical" restore on-top and
                ' vertical grid lines.
                Start("Yes", "Vertical")
                Assert.True(form.TopMost)
                Assert.True(form.SetOnTopToolStripMenuItem.Checked)
                Assert.Equal(GridLineStyle.Vertical, form.TreeViewAdv1.GridLineStyle)
                Assert.True(form.VerticalToolStripMenuItem.Checked)
                Assert.False(form.BothToolStripMenuItem.Checked)
            End Sub)
        Run(Sub()
                ' Without UseRepository, this second Run reads the repository the first one set.
                ' Values the form does not know give a normal window with both grid lines.
                Start("no", "unknown")
                Assert.False(form.TopMost)
                Assert.Equal(GridLineStyle.HorizontalAndVertical, form.TreeViewAdv1.GridLineStyle)
                Assert.True(form.BothToolStripMenuItem.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub Timer_ShowsNewValuesAndKeepsTheHighestAsMax()
        Run(Sub()
                UseRepository()
                Start()
                Dim load = Sensor(Cpu, "Loads", "CPU Total")
                ' Edits reach the form on a later timer tick, hence WaitFor. The same form keeps
                ' its readings, so Max stays 55 after the load drops to 20.
                EditRepository(Function(t) t.Replace("LoadPercentage=12", "LoadPercentage=55"))
                WaitFor(Function() load.Value = "55 %")
                Assert.Equal("55 %", load.Max)
                EditRepository(Function(t) t.Replace("LoadPercentage=55", "LoadPercentage=20"))
                WaitFor(Function() load.Value = "20 %")
                Assert.Equal("55 %", load.Max)
            End Sub)
    End Sub

    <Fact>
    Public Sub Timer_UpdatesEachOfTwoSameNamedDevicesWithItsOwnReadings()
        Run(Sub()
                Const Disk As String = "Generic NVMe SSD 512GB"
                ' Appends a second Win32_DiskDrive of the same model; the repository lists
                ' instances in file order, so the new disk comes after the sample's.
                UseRepository(Function(t) t & "[root\cimv2:Win32_DiskDrive]" & vbLf & "Model=" & Disk & vbLf & "Size=256060514304" & vbLf)
                Start()
                ' Each disk's first category and first sensor is its Capacity.
                Dim capacities = Devices().Where(Function(d) d.Name = Disk).Select(Function(d) DirectCast(d.Nodes(0).Nodes(0), SensorNode)).ToList()
                EditRepository(Function(t) t.Replace("Size=512105932800", "Size=1024209543168"))
                ' Only the first disk's size changes: 1024209543168 / 1e9 gives 1024.2 GB, while
                ' the second keeps 256060514304 / 1e9 ≈ 256.1 GB. Each device must therefore get
                ' its own reading, not one matched by name alone.
                WaitFor(Function() capacities(0).Value = "1024.2 GB")
                Assert.Equal("256.1 GB", capacities(1).Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveTreeToText_WritesTheTreeIndentedWithValuesAndMax()
        Run(Sub()
                UseRepository()
                Start()
                Dim saved = Path.GetTempFileName()
                ' SaveTreeToText is private, so reflection calls it with the output path.
                GetType(Form1).GetMethod("SaveTreeToText", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {saved})
                Dim lines = File.ReadAllLines(saved, Encoding.UTF8)
                ' Each level indents four more spaces. Categories start with "└─ ", and sensors
                ' start with "├─ " padded to 40 columns, then the value, four spaces and "Max: "
                ' with the Max.
                Assert.Equal({Environment.MachineName, "    " & Board, "        " & Cpu, "            └─ Clocks",
                              "                ├─ Core Clock".PadRight(40) & "2400 MHz    Max: 2400 MHz"}, lines.Take(5))
                ' A text entry has an empty Max, so its line ends with the value and one space.
                Assert.Contains("                ├─ Chemistry".PadRight(40) & "Lithium-ion ", lines)
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheWindow()
        Run(Sub()
                UseRepository()
                Start()
                form.ExitToolStripMenuItem.PerformClick()
                WaitFor(Function() form.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub Font_SetsTheCellFontAndNamesItInTheStatus()
        Run(Sub()
                UseRepository()
                Start()
                ' The tree's font is set first; the test expects the dialog to open with this
                ' 14-point font and accepting it to keep that size.
                form.TreeViewAdv1.Font = New Font(FontFamily.GenericSerif, 14)
                ' PerformClick blocks while the modal dialog is open. A timer on this thread,
                ' still served by the dialog's message loop, finds the form with an AcceptButton
                ' and presses it.
                Dim accept As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler accept.Tick, Sub()
                                            Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.AcceptButton IsNot Nothing)
                                            If dialog IsNot Nothing Then
                                                accept.Stop()
                                                dialog.AcceptButton.PerformClick()
                                            End If
                                        End Sub
                accept.Start()
                form.FontToolStripMenuItem.PerformClick()
                Dim chosen = form.FontDialog1.Font
                Assert.Equal(14, chosen.Size)
                ' Every NodeTextBox must hold the very Font object the dialog returned.
                Assert.All(form.TreeViewAdv1.NodeControls.OfType(Of NodeTextBox)(), Sub(t) Assert.Same(chosen, t.Font))
                Assert.Equal("Font Changed to " & chosen.Name & " 14", form.lbstatus.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub SetOnTop_TogglesTopMostAndSavesIt()
        Run(Sub()
                UseRepository()
                Start()
                form.SetOnTopToolStripMenuItem.PerformClick()
                Assert.True(form.TopMost)
                ' Reload reads the stored settings, which shows the click saved "Yes" and did not
                ' only set it in memory.
                Settings.Reload()
                Assert.Equal("Yes", Settings.ontop)
                Assert.Equal("Set on top Enabled", form.lbstatus.Text)
                form.SetOnTopToolStripMenuItem.PerformClick()
                Assert.False(form.TopMost)
                ' After the second click, the setting is read from memory without Reload.
                Assert.Equal("", Settings.ontop)
                Assert.False(form.SetOnTopToolStripMenuItem.Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub GridLines_SetTheStyleChecksOneItemAndSavesIt()
        Run(Sub()
                UseRepository()
                Start()
                Dim items = {form.NoneToolStripMenuItem, form.HorizontalToolStripMenuItem, form.VerticalToolStripMenuItem, form.BothToolStripMenuItem}
                Dim styles = {GridLineStyle.None, GridLineStyle.Horizontal, GridLineStyle.Vertical, GridLineStyle.HorizontalAndVertical}
                For i = 0 To 3
                    items(i).PerformClick()
                    Assert.Equal(styles(i), form.TreeViewAdv1.GridLineStyle)
                    ' The saved grid style is the clicked item's text, and exactly one item is
                    ' checked: the one just clicked.
                    Assert.Equal(items(i).Text, Settings.gridstyle)
                    Assert.Equal(i, Array.FindIndex(items, Function(item) item.Checked))
                    Assert.Single(items, Function(item) item.Checked)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Refresh_RebuildsTheTreeWithAddedAndRemovedDevicesAndNewMax()
        Run(Sub()
                UseRepository()
                Start()
                ' The battery is removed and a second disk added; the load is then raised to 90
                ' and, once the timer shows that Max, lowered to 30.
                EditRepository(Function(t) Without(t, "Battery") & "[root\cimv2:Win32_DiskDrive]" & vbLf & "Model=Second Disk" & vbLf & "Size=1000000000000" & vbLf)
                EditRepository(Function(t) t.Replace("LoadPercentage=12", "LoadPercentage=90"))
                WaitFor(Function() Sensor(Cpu, "Loads", "CPU Total").Max = "90 %")
                EditRepository(Function(t) t.Replace("LoadPercentage=90", "LoadPercentage=30"))
                ' Refresh acts at once, since nothing below waits: the device list follows the
                ' repository and Max starts over, showing 30 rather than 90.
                form.RefreshToolStripMenuItem.PerformClick()
                Assert.DoesNotContain(Devices(), Function(d) d.Name = Battery)
                Assert.Equal("1000.0 GB", Sensor("Second Disk", "Memory", "Capacity").Value)
                Assert.Equal("30 %", Sensor(Cpu, "Loads", "CPU Total").Max)
                Assert.StartsWith("Monitoring Data refreshed at ", form.lbstatus.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpAndLicense_OpenTheTextsBesideTheProgram()
        Run(Sub()
                UseRepository()
                Start()
                ' The test checks only that the two texts sit beside the program, not what opens
                ' them.
                form.ContentToolStripMenuItem.PerformClick()
                form.LicenseTermsToolStripMenuItem.PerformClick()
                Assert.Contains("Save Monitoring Data (Ctrl+S)", File.ReadAllText(Path.Combine(Application.StartupPath, "Help.txt")))
                Assert.Contains("without warranty", File.ReadAllText(Path.Combine(Application.StartupPath, "License.txt")))
            End Sub)
    End Sub

    <Fact>
    Public Sub About_ShowsAndAClickOnTheWindowTreeMenuOrStatusBarClosesIt()
        Run(Sub()
                UseRepository()
                Start()
                ' Each action raises a click through the protected On... method of the window, the
                ' tree, the menu strip and the status strip.
                Dim clicks As Action() = {
                    Sub() Raise(form, "OnClick", EventArgs.Empty),
                    Sub() Raise(form.TreeViewAdv1, "OnClick", EventArgs.Empty),
                    Sub() Raise(form.MenuStrip1, "OnItemClicked", New ToolStripItemClickedEventArgs(form.FileToolStripMenuItem)),
                    Sub() Raise(form.StatusStrip1, "OnItemClicked", New ToolStripItemClickedEventArgs(form.lbstatus))}
                For Each click In clicks
                    form.AboutToolStripMenuItem.PerformClick()
                    ' Single requires exactly one About window, so the one from the previous pass
                    ' must already be gone.
                    Dim about = Application.OpenForms.OfType(Of frmAbout)().Single()
                    Assert.True(about.Visible)
                    click()
                    Assert.True(about.IsDisposed)
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' Raises a control's event as a mouse click does, through its protected On... method.
    ''' </summary>
    Private Shared Sub Raise(control As Control, method As String, e As EventArgs)
        ' GetMethod matches the exact type of e, so EventArgs.Empty finds OnClick(EventArgs) and a
        ' ToolStripItemClickedEventArgs finds OnItemClicked. A type with no matching overload
        ' gives Nothing, and the Invoke then throws.
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    <Fact>
    Public Sub Closing_StopsTheTimerEndsTheThreadsAndDeletesTheReport()
        Run(Sub()
                UseRepository()
                Start()
                ' The report exists while the window is open and must be deleted when the window
                ' closes.
                Assert.True(File.Exists(ReportPath()))
                form.Close()
                ' Close has stopped the update timer by the time it returns.
                Assert.False(form.updateTimer.Enabled)
                Assert.False(File.Exists(ReportPath()))
                ' threadList is private and read by reflection; its threads may end after Close
                ' returns, hence WaitFor.
                Dim threads = DirectCast(GetType(Form1).GetField("threadList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), List(Of Thread))
                WaitFor(Function() threads.All(Function(t) Not t.IsAlive))
            End Sub)
    End Sub
End Class
