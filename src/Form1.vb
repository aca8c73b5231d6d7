Imports System.IO
Imports System.Text
Imports System.Threading
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports HardMonLib
Public Class Form1
    Dim model As TreeModel
    Dim hardwareMonitor As Hardware
    ''' <summary>
    ''' Maps a sensor path key to the SensorNode shown in the tree. Updates only reach nodes listed
    ''' here.
    ''' </summary>
    Dim nodeIndex As New Dictionary(Of String, SensorNode)()
    ''' <summary>
    ''' Every worker thread started is added here. Finished ones are dropped when the timer adds a
    ''' new one, and FormClosing skips the ones no longer alive.
    ''' </summary>
    Private threadList As New List(Of Thread)
    Private loaded As Boolean

    ''' <summary>
    ''' Writes the powercfg battery report to temp.h in the startup folder. If an old report cannot
    ''' be deleted, it returns without running powercfg.
    ''' </summary>
    Sub CreateBatteryReport()
        Dim reportPath As String = Path.Combine(Application.StartupPath, "temp.h")

        ' Hapus laporan lama jika sudah ada untuk menghindari kebingungan
        If File.Exists(reportPath) Then
            Try
                File.Delete(reportPath)
            Catch ex As Exception
                ' Tangani kesalahan jika file tidak dapat dihapus
                Exit Sub
            End Try
        End If

        ' Siapkan ProcessStartInfo untuk memanggil powercfg dengan hak admin
        Dim startInfo As New ProcessStartInfo()
        ' Sysnative is visible only to 32-bit processes on 64-bit Windows, where it maps to the
        ' 64-bit System32.
        startInfo.FileName = "C:\Windows\Sysnative\cmd.exe" ' Perintah yang akan dijalankan
        ' The quotes keep a startup path containing spaces as one argument.
        startInfo.Arguments = "/c powercfg /batteryreport /output """ & reportPath & """" ' Argumen untuk menjalankan command
        ' The "runas" verb is honoured only with UseShellExecute set to True. If the elevation
        ' prompt is declined, Process.Start throws, and the message box below shows the error.
        startInfo.UseShellExecute = True
        startInfo.Verb = "runas" ' Menjalankan dengan hak akses administrator
        startInfo.WindowStyle = ProcessWindowStyle.Hidden ' Sembunyikan jendela konsol

        ' Jalankan proses powercfg untuk membuat laporan baterai
        Try
            Using proc As Process = Process.Start(startInfo)

                ' Blocks the UI thread until powercfg exits. The form is still hidden at this point.
                proc.WaitForExit() ' Tunggu hingga proses selesai
            End Using

            ' Periksa apakah file berhasil dibuat
            If File.Exists(reportPath) Then
            Else
            End If
        Catch ex As Exception
            MessageBox.Show("Kesalahan: " & ex.Message)
        End Try
    End Sub
    Private Sub Form1_Click(sender As Object, e As EventArgs) Handles Me.Click
        frmAbout.Close()
    End Sub
    ''' <summary>
    ''' The timer is stopped first so no new update thread starts while the running ones are
    ''' aborted.
    ''' </summary>
    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Hentikan updateTimer tanpa memicu event Tick
        If updateTimer IsNot Nothing Then
            updateTimer.Stop()
            updateTimer.Dispose() ' Jika perlu, dispose timer
        End If

        ' Hentikan semua thread yang aktif
        For Each workerThread As Thread In threadList
            If workerThread IsNot Nothing AndAlso workerThread.IsAlive Then
                Try
                    ' Abort raises ThreadAbortException in the target thread. Any error from the
                    ' call is ignored.
                    workerThread.Abort() ' Menghentikan thread jika berjalan
                Catch ex As Exception
                    ' Handle exception jika terjadi kesalahan saat menghentikan thread
                End Try
            End If
        Next
        ' This must be the same path CreateBatteryReport writes.
        Dim reportPath As String = Path.Combine(Application.StartupPath, "temp.h")
        ' Hapus laporan lama jika sudah ada untuk menghindari kebingungan
        If File.Exists(reportPath) Then
            Try
                File.Delete(reportPath)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The form is kept invisible, with zero opacity and no taskbar entry, until
    ''' LoadDataAndShowForm finishes.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Mono raises Load again each time it recreates the handle, as a ShowInTaskbar change does.
        If loaded Then Exit Sub
        loaded = True
        Me.Visible = False ' Sembunyikan form sampai data selesai di-load

        ' Set default icon, title, dan opacity
        IconChange.defaulticonset()
        Me.ShowInTaskbar = False
        Me.Opacity = 0 ' Membuat form transparan sampai siap ditampilkan
        Me.Icon = My.Resources.favicon
        ' Replaces the designer title with one that includes the machine name.
        Me.Text = "HardMon 2.1 (" & Environment.MachineName & ")"

        ' Build batteri
        CreateBatteryReport()

        ' Inisialisasi TreeView dengan setting untuk kolom
        TreeViewAdv1.UseColumns = True
        TreeViewAdv1.Columns.Add(New Aga.Controls.Tree.TreeColumn("Sensor", 300)) ' Kolom "Nama Sensor" dengan lebar 300
        TreeViewAdv1.Columns.Add(New Aga.Controls.Tree.TreeColumn("Value", 100)) ' Kolom "Nilai" dengan lebar 100
        TreeViewAdv1.Columns.Add(New Aga.Controls.Tree.TreeColumn("Max", 100)) ' Kolom "Max" dengan lebar 100

        ' Menambahkan node control untuk icon di kolom pertama
        Dim iconControl As New NodeControls.NodeIcon()
        iconControl.ParentColumn = TreeViewAdv1.Columns(0) ' Menempatkan ikon di kolom pertama (Sensor)
        iconControl.LeftMargin = 1
        iconControl.DataPropertyName = "Icon" ' Menggunakan properti "Icon" untuk mengambil data ikon
        ' This handler supplies the value instead of reading the Icon property directly.
        AddHandler iconControl.ValueNeeded, AddressOf IconControl_ValueNeeded ' Memberikan ikon berdasarkan tipe node
        TreeViewAdv1.NodeControls.Add(iconControl)

        ' DataPropertyName must match a SensorNode property name exactly, or the column stays
        ' blank.
        TreeViewAdv1.NodeControls.Add(New Aga.Controls.Tree.NodeControls.NodeTextBox() With {
      .ParentColumn = TreeViewAdv1.Columns(0),
      .DataPropertyName = "Name",
      .EditEnabled = False, .LeftMargin = 3
  })

        ' Menambahkan node control untuk nilai di kolom kedua dan ketiga
        TreeViewAdv1.NodeControls.Add(New Aga.Controls.Tree.NodeControls.NodeTextBox() With {
        .ParentColumn = TreeViewAdv1.Columns(1),
      .DataPropertyName = "Value",
      .EditEnabled = False
  })
        TreeViewAdv1.NodeControls.Add(New Aga.Controls.Tree.NodeControls.NodeTextBox() With {
        .ParentColumn = TreeViewAdv1.Columns(2),
      .DataPropertyName = "Max",
      .EditEnabled = False
  })

        ' TreeModel untuk menampung struktur TreeView
        model = New TreeModel()
        ' The model is attached before the loading thread adds nodes, so the added nodes appear in
        ' the tree.
        TreeViewAdv1.Model = model

        ' Panggil spinner loading sebelum memuat data
        ShowFlashLoading()

        ' Panggil proses pemuatan data di thread terpisah
        Dim loadDataThread As New Thread(AddressOf LoadDataAndShowForm)
        ' Background threads do not keep the process alive after the form closes.
        loadDataThread.IsBackground = True
        threadList.Add(loadDataThread)
        loadDataThread.Start()
    End Sub

    ''' <summary>
    ''' The node's Tag holds its SensorNode. A tag of another type throws InvalidCastException. Each
    ''' row shows the Icon that BuildInitialTree set for it.
    ''' </summary>
    Private Sub IconControl_ValueNeeded(sender As Object, e As NodeControlValueEventArgs)
        Dim node As SensorNode = DirectCast(e.Node.Tag, SensorNode)
        If node Is Nothing Then
            e.Value = Nothing
            Return
        End If

        e.Value = node.Icon
    End Sub

    Private Sub ShowFlashLoading()
        ' Panggil form frmFlash sebagai spinner loading
        frmFlash.Show()
    End Sub

    ''' <summary>
    ''' Sleeps 500 ms so the splash is visible. Hardware is created on the UI thread, the tree is
    ''' read here, and the nodes are added on the UI thread. Each Invoke blocks this thread until
    ''' its delegate finishes.
    ''' </summary>
    Private Sub LoadDataAndShowForm()
        ' Tunggu beberapa detik agar spinner loading terlihat

        Thread.Sleep(500) ' Opsional; sesuaikan durasi spinner jika ingin

        Invoke(New MethodInvoker(Sub()
                                     ' Set style untuk mengurangi flickering pada UI
                                     Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
                                     Me.UpdateStyles()

                                     ' Inisialisasi Hardware Monitor
                                     hardwareMonitor = New Hardware()
                                 End Sub))

        ' Proses untuk memuat data hardware di background
        Dim nodesToAdd As List(Of SensorNode) = BuildInitialTree() ' Menggunakan fungsi BuildInitialTree()

        ' Model changes and the Forms timer belong to the UI thread, so they are done inside
        ' Invoke.
        Invoke(New MethodInvoker(Sub()
                   ' Membangun ulang pohon setelah data dimuat
                   For Each node In nodesToAdd
                       model.Nodes.Add(node) ' Menambahkan node yang telah diproses
                   Next

                   ' Expand semua node pertama kali tanpa flickering
                   For Each rootChild As TreeNodeAdv In TreeViewAdv1.Root.Children
                       rootChild.Expand()
                   Next

                   ' Mulai timer agar UI diperbarui secara real-time
                   updateTimer.Interval = 1000
                   updateTimer.Start()

                   ' Tutup form spinner loading dan tampilkan form utama
                   frmFlash.Close()
                   Me.Opacity = 1 ' Tampilkan form
                   Me.ShowInTaskbar = True ' Tampilkan di taskbar
                   ' Only "Yes" turns on-top mode on. Any other value, including empty, means off.
                   If My.Settings.ontop = "Yes" Then
                       Me.TopMost = True
                       SetOnTopToolStripMenuItem.Checked = True
                   Else
                       Me.TopMost = False
                       SetOnTopToolStripMenuItem.Checked = False
                   End If

                   ' An empty or unknown value falls through to Both, which matches the designer
                   ' default.
                   If My.Settings.gridstyle = "None" Then
                       TreeViewAdv1.GridLineStyle = GridLineStyle.None
                       TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
                       NoneToolStripMenuItem.Checked = True
                       HorizontalToolStripMenuItem.Checked = False
                       VerticalToolStripMenuItem.Checked = False
                       BothToolStripMenuItem.Checked = False

                   ElseIf My.Settings.gridstyle = "Horizontal" Then
                       TreeViewAdv1.GridLineStyle = GridLineStyle.Horizontal
                       TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
                       NoneToolStripMenuItem.Checked = False
                       HorizontalToolStripMenuItem.Checked = True
                       VerticalToolStripMenuItem.Checked = False
                       BothToolStripMenuItem.Checked = False

                   ElseIf My.Settings.gridstyle = "Vertical" Then
                       TreeViewAdv1.GridLineStyle = GridLineStyle.Vertical
                       TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
                       NoneToolStripMenuItem.Checked = False
                       HorizontalToolStripMenuItem.Checked = False
                       VerticalToolStripMenuItem.Checked = True
                       BothToolStripMenuItem.Checked = False

                   ElseIf My.Settings.gridstyle = "Both" Then
                       TreeViewAdv1.GridLineStyle = GridLineStyle.HorizontalAndVertical
                       TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
                       NoneToolStripMenuItem.Checked = False
                       HorizontalToolStripMenuItem.Checked = False
                       VerticalToolStripMenuItem.Checked = False
                       BothToolStripMenuItem.Checked = True

                   Else
                       'Default Both
                       TreeViewAdv1.GridLineStyle = GridLineStyle.HorizontalAndVertical
                       TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
                       NoneToolStripMenuItem.Checked = False
                       HorizontalToolStripMenuItem.Checked = False
                       VerticalToolStripMenuItem.Checked = False
                       BothToolStripMenuItem.Checked = True

                   End If

                   Me.Show()
                   Me.BringToFront()
               End Sub))
    End Sub


    ''' <summary>
    ''' Runs on the loading thread and touches no controls. Expected shape: entry (computer), then
    ''' board HardwareNode, then device HardwareNode, then SensorCategoryNode, then sensors.
    ''' Non-HardwareNode children at the board and device levels are skipped. Every sensor is
    ''' registered in nodeIndex.
    ''' </summary>
    Private Function BuildInitialTree() As List(Of SensorNode)
        Dim SensorNodeList As New List(Of SensorNode)

        ' Get hardware data once at the start
        Dim hardwareData = hardwareMonitor.GetAllHardwareData()

        For Each entry In hardwareData
            Dim parentNode As New SensorNode(entry.Name)

            ' Set icon untuk parentNode (komputer)
            parentNode.Icon = IconChange.icomputer

            For Each hardwareDataChild In entry.Children
                If TypeOf hardwareDataChild Is HardMonLib.Hardware.HardwareNode Then
                    Dim boardNode As HardMonLib.Hardware.HardwareNode = DirectCast(hardwareDataChild, HardMonLib.Hardware.HardwareNode)
                    Dim mbNode As New SensorNode(boardNode.Name)

                    ' Set icon untuk mbNode (Motherboard)
                    mbNode.Icon = IconChange.imb

                    ' Iterate children dari HardwareNode (mencakup cpu, gpu, hdd, ram)
                    For Each child In boardNode.Children
                        If TypeOf child Is HardMonLib.Hardware.HardwareNode Then
                            Dim childNode As HardMonLib.Hardware.HardwareNode = DirectCast(child, HardMonLib.Hardware.HardwareNode)
                            Dim deviceNode As New SensorNode(childNode.Name)

                            ' Contains is a substring test and the first match wins. A Nothing
                            ' HardwareType throws here.
                            Dim hardwareType As String = childNode.HardwareType.ToLower()
                            If hardwareType.Contains("cpu") Then
                                ' Set icon untuk CPU
                                deviceNode.Icon = IconChange.icpu
                            ElseIf hardwareType.Contains("gpu") Then
                                ' Set icon untuk GPU
                                deviceNode.Icon = IconChange.igpu
                            ElseIf hardwareType.Contains("ram") Then
                                ' Set icon untuk RAM
                                deviceNode.Icon = IconChange.iram
                            ElseIf hardwareType.Contains("hdd") Then
                                ' Set icon untuk HDD
                                deviceNode.Icon = IconChange.ihdd
                            ElseIf hardwareType.Contains("battery") Then
                                ' Set icon untuk Baterai
                                deviceNode.Icon = IconChange.ibattery
                            ElseIf hardwareType.Contains("network") Then
                                ' Set icon untuk network
                                deviceNode.Icon = IconChange.inetwork
                            Else
                                deviceNode.Icon = Nothing
                            End If

                            ' Iterate children dari SensorCategoryNode (misalnya: clocks, loads, temps, memory)
                            For Each sensorCategory As HardMonLib.Hardware.SensorCategoryNode In childNode.Children
                                Dim categoryNode As New SensorNode(sensorCategory.CategoryName)

                                ' Set icon untuk categoryNode (kategori sensor)
                                categoryNode.Icon = GetCategoryIcon(sensorCategory.CategoryName)

                                ' IsCategory drives both the icon column and the report layout in
                                ' WriteNodeToFile.
                                categoryNode.IsCategory = True

                                ' Iterate children dari SensorNode (misalnya: Load Memory, Virtual Memory, dsb.)
                                For Each sensor In sensorCategory.Children
                                    ' Generate key berdasarkan hierarki yang unik
                                    Dim sensorPath As String = entry.Name & "\" & boardNode.Name & "\" & childNode.Name & "\" & sensorCategory.CategoryName & "\" & sensor.SensorName
                                    Dim sensorNodeToAdd As New SensorNode(sensor.SensorName)
                                    sensorNodeToAdd.Value = sensor.Value
                                    sensorNodeToAdd.Max = sensor.Max
                                    sensorNodeToAdd.IsCategory = False
                                    ' Set icon untuk sensorNodeToAdd (sensor spesifik)
                                    sensorNodeToAdd.Icon = GetSensorIcon(sensor.SensorName)
                                    ' The key format must match the one built in
                                    ' UpdateSensorValuesThread exactly, or the node never receives
                                    ' updates. Example: "PC\Board\CPU\Clocks\Core 1". When two
                                    ' sensors share a path, the first one built keeps updating, as
                                    ' the update keeps the first sensor's values.
                                    If Not nodeIndex.ContainsKey(sensorPath) Then nodeIndex(sensorPath) = sensorNodeToAdd

                                    ' Tambahkan node sensor ke dalam kategori
                                    categoryNode.Nodes.Add(sensorNodeToAdd)
                                Next

                                ' Tambahkan kategori sensor ke dalam node perangkat
                                deviceNode.Nodes.Add(categoryNode)
                            Next

                            ' Tambahkan node perangkat (jika ada child yang lebih dalam) ke motherboard node
                            mbNode.Nodes.Add(deviceNode)
                        End If
                    Next

                    ' Tambahkan node motherboard (jika ada HardwareNode)
                    parentNode.Nodes.Add(mbNode)
                End If
            Next

            ' Tambahkan parentNode (komputer) ke dalam list
            SensorNodeList.Add(parentNode)
        Next

        Return SensorNodeList
    End Function


    ''' <summary>
    ''' Exact, case-insensitive match. Singular and plural forms of fan and voltage share an icon.
    ''' Unknown names get no icon.
    ''' </summary>
    Private Function GetCategoryIcon(category As String) As Image
        ' Menggunakan ToLower untuk pencocokan case-insensitive
        Dim lowerCategory As String = category.ToLower()
        If lowerCategory = "clocks" Then
            Return IconChange.sclock
        ElseIf lowerCategory = "loads" Then
            Return IconChange.sload
        ElseIf lowerCategory = "temperatures" Then
            Return IconChange.stemp
        ElseIf lowerCategory = "power" Then
            Return IconChange.spower
        ElseIf lowerCategory = "fan" Then
            Return IconChange.sfan
        ElseIf lowerCategory = "fans" Then
            Return IconChange.sfan
        ElseIf lowerCategory = "voltage" Then
            Return IconChange.svoltage
        ElseIf lowerCategory = "voltages" Then
            Return IconChange.svoltage
        ElseIf lowerCategory = "memory" Then
            Return IconChange.susage
        ElseIf lowerCategory = "other" Then
            Return IconChange.iother
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' The checks are ordered and the first match wins. "Discharge Rate" contains "charge" but also
    ''' "rate", so it skips the first branch and matches the second. It must be tested before
    ''' "charge rate", which it also contains. "Charge Level" gets the percent icon. A Nothing name
    ''' returns no icon.
    ''' </summary>
    Private Function GetSensorIcon(sensorName As String) As Image
        ' Fungsi untuk menentukan ikon sensor berdasarkan nama sensor
        If sensorName Is Nothing Then
            Return Nothing
        End If

        Dim lowerSensor As String = sensorName.ToLower()
        ' Menentukan ikon berdasarkan kata kunci tertentu
        If lowerSensor.Contains("charge") AndAlso Not lowerSensor.Contains("rate") Then
            Return IconChange.spercent
        ElseIf lowerSensor.Contains("discharge rate") Then
            Return IconChange.sdischargerate
        ElseIf lowerSensor.Contains("charge rate") Then
            Return IconChange.schargerate
        ElseIf lowerSensor.Contains("chemistry") Then
            Return IconChange.schemistry
        ElseIf lowerSensor.Contains("manufacturer") Then
            Return IconChange.smanufacturer
        ElseIf lowerSensor.Contains("design capacity") Then
            Return IconChange.sdesigncapacity
        ElseIf lowerSensor.Contains("voltage") Then
            Return IconChange.svoltage
        ElseIf lowerSensor.Contains("health") Then
            Return IconChange.shealth
        ElseIf lowerSensor.Contains("download") Then
            Return IconChange.sdownload
        ElseIf lowerSensor.Contains("upload") Then
            Return IconChange.supload
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' The timer is stopped here and restarted only at the end of UpdateUIWithSensorValues, so at
    ''' most one update runs at a time. If reading fails before the UI update, the timer stays
    ''' stopped.
    ''' </summary>
    Private Sub updateTimer_Tick(sender As Object, e As EventArgs) Handles updateTimer.Tick
        updateTimer.Stop() ' Pastikan timer dihentikan untuk menghindari overlap
        Dim updateThread As New Thread(AddressOf UpdateSensorValuesThread)
        updateThread.IsBackground = True
        threadList.RemoveAll(Function(t) Not t.IsAlive)
        threadList.Add(updateThread) ' Tambahkan thread ke daftar
        updateThread.Start() ' Mulai update delegate
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and walks the same five levels as BuildInitialTree to build the same
    ''' path keys. When a path repeats, only the first sensor's values are kept. The collected
    ''' values are handed to the UI thread through Invoke, so this thread never writes to a
    ''' SensorNode.
    ''' </summary>
    Private Sub UpdateSensorValuesThread()
        ' Thread ini digunakan untuk memperbarui nilai sensor dari data hardware.
        Dim sensorValuesCache As New Dictionary(Of String, SensorData)() ' Menyimpan data sensor sementara
        Dim hardwareData = hardwareMonitor.GetAllHardwareData() ' Ambil data hardware

        ' Iterasi melalui data hardware dan kumpulkan sensor data yang diperbarui
        For i As Integer = 0 To hardwareData.Count - 1
            Dim entry = hardwareData(i)

            For j As Integer = 0 To entry.Children.Count - 1
                If TypeOf entry.Children(j) Is HardMonLib.Hardware.HardwareNode Then
                    Dim boardNode As HardMonLib.Hardware.HardwareNode = DirectCast(entry.Children(j), HardMonLib.Hardware.HardwareNode)

                    For k As Integer = 0 To boardNode.Children.Count - 1
                        If TypeOf boardNode.Children(k) Is HardMonLib.Hardware.HardwareNode Then
                            Dim childNode As HardMonLib.Hardware.HardwareNode = DirectCast(boardNode.Children(k), HardMonLib.Hardware.HardwareNode)

                            For l As Integer = 0 To childNode.Children.Count - 1
                                ' DirectCast throws InvalidCastException if a device child is not
                                ' a SensorCategoryNode. The For Each in BuildInitialTree does the
                                ' same.
                                Dim sensorCategory As HardMonLib.Hardware.SensorCategoryNode = DirectCast(childNode.Children(l), HardMonLib.Hardware.SensorCategoryNode)

                                For m As Integer = 0 To sensorCategory.Children.Count - 1
                                    Dim sensor = sensorCategory.Children(m)
                                    Dim sensorPath As String = entry.Name & "\" & boardNode.Name & "\" & childNode.Name & "\" & sensorCategory.CategoryName & "\" & sensor.SensorName

                                    ' Simpan data sensor di cache untuk diperbarui nanti
                                    If Not sensorValuesCache.ContainsKey(sensorPath) Then
                                        Dim newData As New SensorData()
                                        newData.Value = sensor.Value
                                        newData.Max = sensor.Max
                                        sensorValuesCache.Add(sensorPath, newData)
                                    End If
                                Next
                            Next
                        End If
                    Next
                End If
            Next
        Next

        ' Kirimkan pembaruan ke UI thread dengan data sensor yang telah diperbarui
        Invoke(New UpdateUIDelegate(AddressOf UpdateUIWithSensorValues), sensorValuesCache)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Paths missing from nodeIndex, such as sensors that appeared after the
    ''' tree was built, are ignored until Refresh rebuilds the tree.
    ''' </summary>
    Private Sub UpdateUIWithSensorValues(ByVal obj As Object)
        ' Fungsi ini digunakan untuk memperbarui UI dengan nilai sensor yang sudah diproses
        Dim sensorValuesCache As Dictionary(Of String, SensorData) = CType(obj, Dictionary(Of String, SensorData))

        ' Iterasi melalui cache yang sudah diperbarui dan perbarui UI node
        For Each kvp In sensorValuesCache
            Dim sensorPath As String = kvp.Key
            Dim cachedData As SensorData = kvp.Value

            If nodeIndex.ContainsKey(sensorPath) Then
                Dim node As SensorNode = nodeIndex(sensorPath)
                node.Value = cachedData.Value
                node.Max = cachedData.Max
            End If
        Next

        ' Pastikan TreeView di-update dengan data terbaru
        TreeViewAdv1.Invalidate() ' Perbarui tampilan TreeView
        ' Restarting here makes the real period one second plus the time taken to read the
        ' hardware.
        updateTimer.Start()
    End Sub

    ''' <summary>
    ''' Overwrites any existing file. UTF-8 keeps the box-drawing characters intact.
    ''' </summary>
    Private Sub SaveTreeToText(filePath As String)
        Using writer As New StreamWriter(filePath, False, Encoding.UTF8)
            For Each node As SensorNode In model.Nodes
                WriteNodeToFile(writer, node, 0) ' Mulai dari level 0 untuk root node
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Indents 4 spaces per level. Example: a level 3 leaf gets 12 spaces plus "├─ Core 1", padded
    ''' to 40 characters. The value is then padded to 12, followed by "Max: ...". PadRight never
    ''' truncates, so longer names push the columns right.
    ''' </summary>
    Private Sub WriteNodeToFile(writer As StreamWriter, node As SensorNode, level As Integer)
        ' Format tampilan berdasarkan level dan tipe node
        Dim indent As String = New String(" "c, level * 4)
        ' Categories are tested first, so an empty category still prints with "└─". A childless
        ' device prints as a leaf with empty values.
        If node.IsCategory Then
            writer.WriteLine(indent & "└─ " & node.Name) ' Kategori dengan simbol berbeda
        ElseIf node.Nodes.Count > 0 Then
            writer.WriteLine(indent & node.Name) ' Root dan folder tanpa nilai dan Max
        Else
            ' IsNullOrEmpty turns Nothing into "" so PadRight does not throw.
            Dim value As String = If(String.IsNullOrEmpty(node.Value), "", node.Value)
            Dim max As String = If(String.IsNullOrEmpty(node.Max), "", "Max: " & node.Max)
            Dim line As String = indent & "├─ " & node.Name
            writer.WriteLine(line.PadRight(40) & value.PadRight(12) & max) ' Atur format dengan spacing yang jelas
        End If

        ' Tulis sub-node secara rekursif dengan indentasi lebih dalam
        For Each child As SensorNode In node.Nodes
            WriteNodeToFile(writer, child, level + 1)
        Next
    End Sub


    Private Sub SaveMonitoringDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveMonitoringDataToolStripMenuItem.Click
        ' Setup Save File Dialog
        Dim saveDialog As New SaveFileDialog()
        saveDialog.Title = "Save Monitoring Data"
        saveDialog.FileName = "" ' Nama default file tanpa ekstensi
        saveDialog.Filter = "Text Files (*.txt)|*.txt"
        ' The time follows the machine name with no separator. Example: "LAB" at 14:30:15 gives
        ' "HardMon_LAB143015.txt".
        saveDialog.FileName = "HardMon_" & Environment.MachineName & Date.Now.ToString("HHmmss") & ".txt"

        ' Tampilkan dialog dan cek apakah pengguna meng-klik "OK"
        If saveDialog.ShowDialog() = DialogResult.OK Then
            Dim filePath As String = saveDialog.FileName
            SaveTreeToText(filePath)
            lbstatus.Text = "Monitoring Data successfully saved."
            ' Opens the saved file with the program associated with .txt.
            Process.Start(filePath)
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Tutup aplikasi
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Each NodeTextBox has its own Font, so changing only the tree's font would leave the cell
    ''' text unchanged.
    ''' </summary>
    Private Sub FontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FontToolStripMenuItem.Click
        ' Set font dialog's initial font to the current font of TreeView
        FontDialog1.Font = TreeViewAdv1.Font

        ' Show font dialog and get the selected font
        If FontDialog1.ShowDialog() = DialogResult.OK Then
            ' Update font for TreeView
            TreeViewAdv1.Font = FontDialog1.Font

            ' Update font for all NodeTextBox controls
            For Each ctrl As NodeControls.NodeControl In TreeViewAdv1.NodeControls
                If TypeOf ctrl Is NodeControls.NodeTextBox Then
                    DirectCast(ctrl, NodeControls.NodeTextBox).Font = FontDialog1.Font
                End If
            Next
            ' Memaksa TreeView untuk me-refresh tampilan
            TreeViewAdv1.Invalidate()
            lbstatus.Text = "Font Changed to " & FontDialog1.Font.Name & " " & FontDialog1.Font.Size
        End If

    End Sub
    ''' <summary>
    ''' Clears nodeIndex along with the model so old nodes stop receiving updates. Hardware is
    ''' recreated so added or removed devices appear. Everything runs on the UI thread.
    ''' </summary>
    Private Sub ReloadAllTreeData()
        ' Hentikan timer agar tidak ada update data yang dipicu selama refresh
        updateTimer.Stop()

        ' Bersihkan data lama dari tree dan nodeIndex
        model.Nodes.Clear()
        nodeIndex.Clear()

        ' Reload hardware data
        hardwareMonitor = New Hardware()
        Dim nodesToAdd As List(Of SensorNode) = BuildInitialTree() ' Tree data yang telah diperbarui

        ' Tambahkan data baru ke model TreeView
        For i As Integer = 0 To nodesToAdd.Count - 1
            model.Nodes.Add(nodesToAdd(i))
        Next

        ' Otomatis meluaskan semua node utama di root hingga tidak menampilkan tanda +
        For i As Integer = 0 To TreeViewAdv1.Root.Children.Count - 1
            TreeViewAdv1.Root.Children(i).Expand()
        Next

        ' Memaksa TreeView untuk me-refresh tampilan
        TreeViewAdv1.Invalidate()

        ' Mulai kembali timer agar update data berjalan seperti biasa
        updateTimer.Start()

        lbstatus.Text = "Monitoring Data refreshed at " & Date.Now.ToString("HH:mm:ss")
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        ReloadAllTreeData()
    End Sub

    ''' <summary>
    ''' Saves "Yes" for on and "" for off. Load treats anything other than "Yes" as off.
    ''' </summary>
    Private Sub SetOnTopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetOnTopToolStripMenuItem.Click
        'Check Checked or not
        If SetOnTopToolStripMenuItem.Checked = True Then
            SetOnTopToolStripMenuItem.Checked = False
            Me.TopMost = False
            My.Settings.ontop = ""
            My.Settings.Save()
            lbstatus.Text = "Set on top Disabled"
        Else
            SetOnTopToolStripMenuItem.Checked = True
            Me.TopMost = True
            My.Settings.ontop = "Yes"
            My.Settings.Save()
            lbstatus.Text = "Set on top Enabled"
        End If
    End Sub

    ''' <summary>
    ''' The saved string must match the values Load compares: None, Horizontal, Vertical or Both.
    ''' </summary>
    Private Sub NoneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoneToolStripMenuItem.Click
        TreeViewAdv1.GridLineStyle = GridLineStyle.None
        TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
        My.Settings.gridstyle = "None"
        My.Settings.Save()
        NoneToolStripMenuItem.Checked = True
        HorizontalToolStripMenuItem.Checked = False
        VerticalToolStripMenuItem.Checked = False
        BothToolStripMenuItem.Checked = False
    End Sub

    Private Sub HorizontalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HorizontalToolStripMenuItem.Click
        TreeViewAdv1.GridLineStyle = GridLineStyle.Horizontal
        TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
        My.Settings.gridstyle = "Horizontal"
        My.Settings.Save()
        NoneToolStripMenuItem.Checked = False
        HorizontalToolStripMenuItem.Checked = True
        VerticalToolStripMenuItem.Checked = False
        BothToolStripMenuItem.Checked = False
    End Sub

    Private Sub VerticalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerticalToolStripMenuItem.Click
        TreeViewAdv1.GridLineStyle = GridLineStyle.Vertical
        TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
        My.Settings.gridstyle = "Vertical"
        My.Settings.Save()
        NoneToolStripMenuItem.Checked = False
        HorizontalToolStripMenuItem.Checked = False
        VerticalToolStripMenuItem.Checked = True
        BothToolStripMenuItem.Checked = False
    End Sub
    Private Sub BothToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BothToolStripMenuItem.Click
        TreeViewAdv1.GridLineStyle = GridLineStyle.HorizontalAndVertical
        TreeViewAdv1.Invalidate() ' Memaksa TreeView untuk me-refresh tampilan
        My.Settings.gridstyle = "Both"
        My.Settings.Save()
        NoneToolStripMenuItem.Checked = False
        HorizontalToolStripMenuItem.Checked = False
        VerticalToolStripMenuItem.Checked = False
        BothToolStripMenuItem.Checked = True
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        ' Tampilkan form About
        frmAbout.Show()
    End Sub
    ''' <summary>
    ''' Clicks in the tree, the menu or the status bar all close the About form.
    ''' </summary>
    Private Sub TreeViewAdv1_Click(sender As Object, e As EventArgs) Handles TreeViewAdv1.Click
        frmAbout.Close()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked
        frmAbout.Close()
    End Sub

    Private Sub StatusStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked
        frmAbout.Close()
    End Sub

    Private Sub ContentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentToolStripMenuItem.Click
        Try
            ' Get the path of the help file (assumed to be "Help.txt" in the application's startup directory)
            Dim helpFilePath As String = Path.Combine(Application.StartupPath, "Help.txt")

            ' Open the help file with its default program
            Process.Start(helpFilePath)
        Catch ex As Exception
            ' Ignore errors that occur when opening the help file
        End Try
    End Sub

    Private Sub LicenseTermsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LicenseTermsToolStripMenuItem.Click
        Try
            ' Get the path of the license file (assumed to be "License.txt" in the application's startup directory)
            Dim licenseFilePath As String = Path.Combine(Application.StartupPath, "License.txt")

            ' Open the license file with its default program
            Process.Start(licenseFilePath)
        Catch ex As Exception
            ' Ignore errors that occur when opening the license file
        End Try
    End Sub

    ''' <summary>
    ''' A value snapshot passed from the worker thread to the UI thread.
    ''' </summary>
    Private Class SensorData
        Public Value As String
        Public Max As String
    End Class
    ''' <summary>
    ''' Tree model node. The Icon, Name, Value and Max property names are bound through
    ''' DataPropertyName in Form1_Load.
    ''' </summary>
    Public Class SensorNode
        Inherits Node
        Public Property Name As String
        Public Property Value As String
        Public Property Max As String
        Public Property Icon As Image ' Menambahkan properti untuk ikon
        Public Property IsCategory As Boolean ' Menambahkan properti untuk menandai kategori sensor
        Public Property IsHidden As Boolean = False

        Public Sub New(name As String)
            MyBase.New()
            Me.Name = name
            Me.Value = ""
            Me.Max = ""
            Me.Icon = Nothing
            Me.IsCategory = False
            Me.IsHidden = False

            ' Tag points to the node itself.
            Me.Tag = Me ' Untuk akses lebih mudah
        End Sub
    End Class

    ''' <summary>
    ''' Invoke passes the cache as a single Object argument.
    ''' </summary>
    Private Delegate Sub UpdateUIDelegate(obj As Object)
End Class
