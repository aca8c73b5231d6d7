' Keeps a set of public battery strings up to date for display. A background thread started by
' StartMonitoring polls WMI about once a second for charge percent, power state and charge or drop
' rate. Each pass then calls gethtml, which reads name, maker, serial, chemistry and capacities
' from a powercfg battery report saved as temp.h beside the program. Most values are stored as
' lines padded by FormatLabelValue, or as an empty string or a dash when missing. StopMonitoring
' clears the running flag that the loop checks before each pass.
Imports System.Management
Imports System.IO
Imports System.Threading
Imports System.Text.RegularExpressions

Module battinfo
    ''' <summary>
    ''' Written by gethtml and the monitor loop with no lock, so a reader sees whichever string was
    ''' last assigned. Name, manufacturer and serial hold bare text; the rest hold padded label
    ''' lines, an empty string or a dash.
    ''' </summary>
    Public BatteryName As String
    Public BatteryManufacturer As String
    Public BatterySerial As String
    Public BatteryChemistry As String
    Public BatteryCapacity As String
    Public BatteryFullCharge As String
    Public BatteryPersen As String
    Public BatteryPower As String
    Public BatteryChargeRate As String
    Public BatteryDischargeRate As String

    Private monitorThread As Thread = Nothing
    ''' <summary>
    ''' The monitor loop reads this only at the start of each pass, so after StopMonitoring clears
    ''' it the current pass still finishes, including gethtml and the one-second sleep.
    ''' </summary>
    Private running As Boolean = False

    Public Sub StartMonitoring()
        ' Only one monitor thread runs at a time. A call while the thread is still alive, even one
        ' that StopMonitoring asked to end, keeps that thread running.
        running = True
        If monitorThread Is Nothing OrElse Not monitorThread.IsAlive Then
            monitorThread = New Thread(AddressOf BatteryMonitortree)
            monitorThread.IsBackground = True
            monitorThread.Start()
        End If
    End Sub

    Public Sub StopMonitoring()
        running = False
        If monitorThread IsNot Nothing AndAlso monitorThread.IsAlive Then
            ' The wait is capped at one second. The reference is kept while the thread has not
            ' ended, so that StartMonitoring does not start a second one beside it.
            If monitorThread.Join(1000) Then monitorThread = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Trims the label, pads it to labelWidth, adds one space and pads the value to valueWidth;
    ''' longer text is not cut. With the defaults, ("Power", "AC Power") gives "Power" plus 25
    ''' spaces, a space, then "AC Power" plus 7 spaces, 46 characters in all.
    ''' </summary>
    Private Function FormatLabelValue(label As String, value As String, Optional labelWidth As Integer = 30, Optional valueWidth As Integer = 15) As String
        label = label.Trim()
        Return label.PadRight(labelWidth) & " " & value.PadRight(valueWidth)
    End Function
    ''' <summary>
    ''' Fills the report-based fields. Any exception is swallowed, leaving every field as it was
    ''' before the call.
    ''' </summary>
    Public Sub gethtml()
        Try
            Dim reportPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "temp.h")
            ' The report is made only when temp.h is absent. Once it exists it is reused on every
            ' later call, so the capacity values stay those of the first report for as long as the
            ' file is kept.
            If Not File.Exists(reportPath) Then
                ' Runs powercfg through cmd with the output path in quotes so a base directory
                ' containing spaces still works, hidden, and waits for it to exit before a further
                ' one-second pause.
                Dim processInfo As New ProcessStartInfo("cmd.exe", "/c powercfg /batteryreport /output """ & reportPath & """")
                processInfo.CreateNoWindow = True
                processInfo.UseShellExecute = False
                processInfo.WindowStyle = ProcessWindowStyle.Hidden
                processInfo.RedirectStandardOutput = False
                Using proc As Process = Process.Start(processInfo)
                    proc.WaitForExit()
                End Using
                System.Threading.Thread.Sleep(1000)
            End If

            ' If powercfg produced no file, every report field keeps its earlier value.
            If File.Exists(reportPath) Then
                Dim content As String = File.ReadAllText(reportPath)

                ' Ambil nama baterai
                Dim nameMatch As Match = Regex.Match(content, "<span[^>]*?>NAME</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                ' Each pattern captures the text of the table cell right after a span whose text
                ' is the label, up to the next tag. A missing name gives an empty string, while a
                ' missing manufacturer or serial gives N/A.
                BatteryName = If(nameMatch.Success, nameMatch.Groups(1).Value.Trim(), "")

                ' Tambahkan data manufacture (asumsi selalu tersedia dalam format ini)
                Dim manufactureMatch As Match = Regex.Match(content, "<span[^>]*?>MANUFACTURER</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                BatteryManufacturer = If(manufactureMatch.Success, manufactureMatch.Groups(1).Value.Trim(), "N/A")

                ' Tambahkan data serial number (jika sudah ada, timpa saja)
                Dim serialMatch As Match = Regex.Match(content, "<span[^>]*?>SERIAL NUMBER</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                BatterySerial = If(serialMatch.Success, serialMatch.Groups(1).Value.Trim(), "N/A")

                ' Ambil kimia baterai
                Dim chemistryMatch As Match = Regex.Match(content, "<span[^>]*?>CHEMISTRY</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                Dim chemistry As String = If(chemistryMatch.Success, chemistryMatch.Groups(1).Value.Trim(), "N/A").ToLower()
                ' Only the value lion sets BatteryChemistry. Any other value, or N/A, leaves it
                ' unchanged, which is Nothing until a report with lion has been read.
                If chemistry = "lion" Then
                    BatteryChemistry = FormatLabelValue("Chemistry", "Lithium-Ion (Li-Ion)")
                End If

                ' Ambil design capacity
                Dim designCapacityMatch As Match = Regex.Match(content, "<span[^>]*?>DESIGN CAPACITY</span></td><td>([\d,\.]+)", RegexOptions.IgnoreCase)
                Dim fullChargeMatch As Match = Regex.Match(content, "<span[^>]*?>FULL CHARGE CAPACITY</span></td><td>([\d,\.]+)", RegexOptions.IgnoreCase)

                ' Konversi ke angka (tidak menampilkan mAh, cuma buat validasi)
                Dim designMwh As Integer = 0
                Dim fullMwh As Integer = 0

                ' The capture keeps digits with dot and comma separators, and both are removed
                ' before parsing, so "45,020" or "45.020" becomes 45020. A failed parse, such as a
                ' number beyond Integer range, leaves 0.
                If designCapacityMatch.Success Then Integer.TryParse(designCapacityMatch.Groups(1).Value.Replace(".", "").Replace(",", "").Trim(), designMwh)
                If fullChargeMatch.Success Then Integer.TryParse(fullChargeMatch.Groups(1).Value.Replace(".", "").Replace(",", "").Trim(), fullMwh)

                ' Simpan dalam mWh (hanya tampilan yang diganti)
                If designMwh > 0 Then
                    ' The shown text is the captured string with dots turned to commas, so
                    ' "45.020" displays as "45,020 mWh". The parsed number only decides between
                    ' this text and an empty string.
                    BatteryCapacity = FormatLabelValue("Design Capacity", designCapacityMatch.Groups(1).Value.Replace(".", ",") & " mWh")
                Else
                    BatteryCapacity = "" ' Kosongkan jika nilai tidak valid
                End If

                If fullMwh > 0 Then
                    BatteryFullCharge = FormatLabelValue("Full Charge", fullChargeMatch.Groups(1).Value.Replace(".", ",") & " mWh")
                Else
                    BatteryFullCharge = "" ' Kosongkan jika nilai tidak valid
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the monitor thread. Each pass reads Win32_Battery, then BatteryStatus from ROOT\WMI,
    ''' then calls gethtml and sleeps one second.
    ''' </summary>
    Private Sub BatteryMonitortree()
        While running
            Try
                Dim batteryFound As Boolean = False
                ' With more than one battery, each overwrites the same fields, so the last one
                ' listed wins.
                Using searcherPercentOnly As New ManagementObjectSearcher("SELECT * FROM Win32_Battery"), resultsPercentOnly As ManagementObjectCollection = searcherPercentOnly.Get
                    For Each obj As ManagementObject In resultsPercentOnly
                        Using obj
                            batteryFound = True
                            ' Parse throws if the property is empty, which jumps to the outer
                            ' Catch and blanks the percent, power and rate fields for that pass.
                            Dim chargePercent As Integer = Integer.Parse(obj("EstimatedChargeRemaining").ToString())
                            Dim batteryStatus As String = GetBatteryStatusText(obj("BatteryStatus").ToString())
                            BatteryPersen = FormatLabelValue("Indicator", chargePercent.ToString() & "%")
                            BatteryPower = FormatLabelValue("Power", batteryStatus)
                        End Using
                    Next
                End Using

                ' A separate Try, so a failure in the ROOT\WMI query resets only the rate fields
                ' and keeps the percent and power just read.
                Try
                    Using searcher As New ManagementObjectSearcher("ROOT\WMI", "SELECT * FROM BatteryStatus"), results As ManagementObjectCollection = searcher.Get
                        For Each obj As ManagementObject In results
                            Using obj
                                ' Missing properties read as 0 or False, so a battery with neither
                                ' flag present lands in the last branch.
                                Dim chargeRateMw As Integer = If(obj("ChargeRate") IsNot Nothing, Convert.ToInt32(obj("ChargeRate")), 0)
                                Dim dischargeRateMw As Integer = If(obj("DischargeRate") IsNot Nothing, Convert.ToInt32(obj("DischargeRate")), 0)
                                Dim isCharging As Boolean = If(obj("Charging") IsNot Nothing, Convert.ToBoolean(obj("Charging")), False)
                                Dim isDischarging As Boolean = If(obj("Discharging") IsNot Nothing, Convert.ToBoolean(obj("Discharging")), False)
                                Dim VoltageOut As Integer = If(obj("Voltage") IsNot Nothing, Convert.ToInt32(obj("Voltage")), 11000)

                                ' Charging wins if both flags are true. The field not in use holds
                                ' a bare dash, not a labelled line as in the idle branch.
                                If isCharging Then
                                    BatteryChargeRate = FormatLabelValue("Charge Rate", chargeRateMw & " mW")
                                    BatteryDischargeRate = "-"
                                ElseIf isDischarging Then
                                    BatteryChargeRate = "-"
                                    BatteryDischargeRate = FormatLabelValue("Drop Rate", dischargeRateMw & " mW")
                                Else
                                    BatteryChargeRate = FormatLabelValue("Charge Rate", "-")
                                    BatteryDischargeRate = FormatLabelValue("Drop Rate", "-")
                                End If
                            End Using
                        Next
                    End Using
                Catch
                    BatteryChargeRate = FormatLabelValue("Charge Rate", "-")
                    BatteryDischargeRate = FormatLabelValue("Drop Rate", "-")
                End Try

                ' With no Win32_Battery instance, the percent and power fields are blanked while
                ' the rates keep what the second query set.
                If Not batteryFound Then
                    BatteryPersen = ""
                    BatteryPower = ""
                End If
            Catch
                BatteryPersen = ""
                BatteryPower = ""
                BatteryChargeRate = FormatLabelValue("Charge Rate", "-")
                BatteryDischargeRate = FormatLabelValue("Drop Rate", "-")
            End Try
            ' Called on every pass, though it starts powercfg only while temp.h is missing.
            gethtml()
            Thread.Sleep(1000)
        End While
    End Sub

    ''' <summary>
    ''' Turns the numeric BatteryStatus text into a label; 10 and any unlisted value give Unknown.
    ''' </summary>
    Private Function GetBatteryStatusText(ByVal code As String) As String
        Select Case code
            Case "1" : Return "Discharging"
            Case "2" : Return "AC Power"
            Case "3" : Return "Fully Charged"
            Case "4" : Return "Low"
            Case "5" : Return "Critical"
            Case "6" : Return "Charging"
            Case "7" : Return "Charging (High)"
            Case "8" : Return "Charging (Low)"
            Case "9" : Return "Charging (Critical)"
            Case "11" : Return "Partially Charged"
            Case Else : Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' Multiplies the first value by 1000 and divides by the voltage in millivolts for mAh, and
    ''' shows the first value divided by 1000 to three decimals. For 44000 and 11000, mahValue is
    ''' 44000 * 1000 / 11000 = 4000 and the text reads 44.000 Wh (4000 mAh), with separators from
    ''' the current culture.
    ''' </summary>
    Private Function ConvertToCapacityString(mwValue As Integer, voltage As Integer) As String
        If voltage <= 0 Then voltage = 11000 ' Default to 11V if not available
        Dim mahValue As Integer = CInt(mwValue * 1000.0 / voltage)
        Return FormatNumber(mwValue / 1000, 3) & " Wh (" & mahValue & " mAh)"
    End Function

End Module
