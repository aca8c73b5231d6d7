' Shows a battery's live readings and its fixed details on a form. On load, BackgroundWorker1
' creates a powercfg battery report next to the executable if one is not already there, then pulls
' name, manufacturer, serial, chemistry and capacities from its HTML. At the same time,
' monitorThread polls WMI every second for charge, status and charge or discharge rates. Both
' paths change controls only through Me.Invoke, so batteryHistory and gridOffset are written on
' the UI thread, the same thread on which PictureBox1's Paint handler reads them to draw a
' scrolling chart. Closing the form clears the loop flags and waits up to one second for the
' thread.
Imports System.ComponentModel
Imports System.IO
Imports System.Management
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Text

Public Class btInfo

    ' Buffer pentru istoric
    Private batteryHistory As New List(Of Integer)()
    ' Offset pentru efectul de "scroll" infinit al grid-ului
    Private gridOffset As Integer = 0
    ' Numarul maxim de puncte din istoric (latimea PictureBox1)
    Private maxHistoryCount As Integer = 318
    ' Thread-ul care ruleaza in background pentru a citi datele din baterie
    Private monitorThread As Thread
    ' Flag pentru a opri thread-ul cand fereastra se inchide
    Private running As Boolean = True
    ' Flag care indica ca procesul se inchide
    Private closings As Boolean = False

    ''' <summary>
    ''' Empties the ten-step charge bar; UpdateBatteryIndicators calls it before raising the bar,
    ''' and the monitor's error path calls it to show no charge.
    ''' </summary>
    Public Sub bindicator_Inactive()

        ProgressBar1.Value = 0

    End Sub
    ''' <summary>
    ''' Starts both data sources: the one-time report parse on BackgroundWorker1 and the repeating
    ''' WMI poll on monitorThread. The IsBusy check keeps RunWorkerAsync from being called while a
    ''' run is still active, which would throw.
    ''' </summary>
    Private Sub btInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not BackgroundWorker1.IsBusy = True Then
            BackgroundWorker1.RunWorkerAsync()
        End If

        ' Pornește thread-ul de monitorizare
        monitorThread = New Thread(AddressOf BatteryMonitor)
        ' A background thread does not keep the process alive, even while it is sleeping or
        ' blocked in a WMI query.
        monitorThread.IsBackground = True
        monitorThread.Start()

    End Sub

    ''' <summary>
    ''' Signals the monitor loop to stop through both flags, then gives it up to one second, the
    ''' length of one Sleep, to finish its current pass. Abort is reached only if the thread is
    ''' still alive after that, and any exception from Join or Abort is swallowed so the form still
    ''' closes.
    ''' </summary>
    Private Sub btInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            closings = True
            running = False

            If monitorThread IsNot Nothing AndAlso monitorThread.IsAlive Then
                ' The wait is bounded because a pass blocked in Me.Invoke cannot continue while
                ' the UI thread is held here.
                monitorThread.Join(1000)
                If monitorThread.IsAlive Then
                    monitorThread.Abort()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Polling loop that runs on monitorThread. Each pass reads Win32_Battery for charge and
    ''' status, then root\WMI BatteryStatus for rates and voltage, and sends each result to the UI
    ''' with a synchronous Invoke before sleeping one second. Finding no Win32_Battery instance, or
    ''' any failed read, sends the pass to the outer catch, which shows the warning state. The loop
    ''' keeps polling, so a battery that reappears restores the normal display on a later pass; the
    ''' condition is tested after the sleep, so one pass always runs.
    ''' </summary>
    Private Sub BatteryMonitor()
        Do
            Try
                ' Stays False when the query returns no instances, and is checked after the rate
                ' query to raise the "not detected" error.
                Dim baterieGasita As Boolean = False
                Using baterie As New ManagementObjectSearcher("SELECT * FROM Win32_Battery"), baterii As ManagementObjectCollection = baterie.Get

                    For Each baterie_info As ManagementObject In baterii
                        Using baterie_info
                            baterieGasita = True
                            ' If the property is Nothing, ToString throws; a non-numeric value
                            ' makes Parse throw. Either way the pass ends in the outer catch and
                            ' the warning state is shown.
                            Dim chargePercent As Integer = Integer.Parse(baterie_info("EstimatedChargeRemaining").ToString)
                            ' BatteryStatus arrives as a number; its string form is mapped to text
                            ' by GetBatteryStatusText.
                            Dim statusbaterie As String = GetBatteryStatusText(baterie_info("BatteryStatus").ToString)

                            ' Afiseaza procentul si statusul bateriei via Invoke
                            Me.Invoke(New MethodInvoker(Sub()
                                                            ' Runs on the UI thread with the values captured for
                                                            ' this battery. With several batteries, each one
                                                            ' overwrites the labels in turn so the last one
                                                            ' stays visible, and every battery adds a point to
                                                            ' the history.
                                                            lbpercent.Text = chargePercent.ToString() & "%"
                                                            lbpower.Text = statusbaterie
                                                            UpdateBatteryIndicators(chargePercent)
                                                            ' Adauga o noua valoare in istoric si mentine dimensiunea
                                                            batteryHistory.Add(chargePercent)
                                                            ' Caps the history at maxHistoryCount (318) points,
                                                            ' one pixel column each, dropping the oldest first.
                                                            If batteryHistory.Count > maxHistoryCount Then batteryHistory.RemoveAt(0)
                                                            ' Moves the vertical grid 2 px per reading and wraps
                                                            ' at the 40 px line spacing, so the offset runs 0,
                                                            ' 2, … 38, 0 and the scroll has no visible jump.
                                                            gridOffset = (gridOffset + 2) Mod 40
                                                            ' Invalidate only queues a repaint;
                                                            ' PictureBox1_Paint then draws the updated history.
                                                            PictureBox1.Invalidate()
                                                            ' Resetare status afisaj daca totul e OK
                                                            PictureBox2.Image = My.Resources.icons8_check_24
                                                            ' Set on every successful pass, undoing any warning
                                                            ' left by an earlier failed pass.
                                                            Label1.Text = "Battery status: normal"
                                                        End Sub))
                        End Using
                    Next
                End Using

                ' A separate Try, so a failure here, including a missing BatteryStatus class, only
                ' sets the rate labels to "N/A" and does not trigger the battery warning.
                Try
                    Using power As New ManagementObjectSearcher("ROOT\WMI", "SELECT * FROM BatteryStatus"), puteri As ManagementObjectCollection = power.Get
                        For Each bpower As ManagementObject In puteri
                            Using bpower
                                Dim chRate As Integer = 0
                                Dim dischRate As Integer = 0
                                Dim charging As Boolean = False
                                Dim discharging As Boolean = False
                                ' Voltage is in mV and is used to turn the mW rate into mA.
                                Dim voltage As Integer = 11000 ' Valoare default 11V in mV (11.000) 
                                If bpower("ChargeRate") IsNot Nothing Then chRate = Convert.ToInt32(bpower("ChargeRate"))
                                If bpower("DischargeRate") IsNot Nothing Then dischRate = Convert.ToInt32(bpower("DischargeRate"))
                                If bpower("Charging") IsNot Nothing Then charging = Convert.ToBoolean(bpower("Charging"))
                                If bpower("Discharging") IsNot Nothing Then discharging = Convert.ToBoolean(bpower("Discharging"))
                                ' If Voltage is present but not numeric, TryParse sets voltage to
                                ' 0, and ConvertToCapacityString then falls back to 11000.
                                If bpower("Voltage") IsNot Nothing Then Integer.TryParse(bpower("Voltage").ToString(), voltage)

                                ' Afiseaza ratele de incarcare/descarcare in W si mA
                                Me.Invoke(New MethodInvoker(Sub()
                                                                ' Charging takes precedence over discharging; when
                                                                ' neither flag is set, both labels show "-".
                                                                If charging Then
                                                                    ' isRate True drops the "h" suffix; for example, a
                                                                    ' chRate of 22000 at 11000 mV gives "22.000 W (2000
                                                                    ' mA)" in a culture that uses a period as the
                                                                    ' decimal separator.
                                                                    lbchargingrate.Text = ConvertToCapacityString(chRate, voltage, True)
                                                                    lbdischargingrate.Text = "-"
                                                                ElseIf discharging Then
                                                                    lbchargingrate.Text = "-"
                                                                    lbdischargingrate.Text = ConvertToCapacityString(dischRate, voltage, True)
                                                                Else
                                                                    lbchargingrate.Text = "-"
                                                                    lbdischargingrate.Text = "-"
                                                                End If
                                                            End Sub))
                            End Using
                        Next
                    End Using
                Catch ex As Exception
                    Me.Invoke(New MethodInvoker(Sub()
                                                    lbchargingrate.Text = "N/A"
                                                    lbdischargingrate.Text = "N/A"
                                                End Sub))
                End Try

                ' Thrown only after the rate query, so the rates are still refreshed; the outer
                ' catch turns it into the warning display.
                If Not baterieGasita Then
                    Throw New Exception("Battery not detected")
                End If

            Catch ex As Exception
                ' Eroare (baterie scoasa, crash) - Actualizare label si indicatori via Invoke
                Try
                    ' InvokeRequired is True on this thread while the form's handle exists.
                    ' IsDisposed is checked here and again inside the delegate because the form
                    ' may be closing, and the empty outer Try swallows an Invoke that fails
                    ' anyway.
                    If InvokeRequired AndAlso Not IsDisposed Then
                        Me.Invoke(New MethodInvoker(Sub()
                                                        If Not IsDisposed Then
                                                            PictureBox2.Image = My.Resources.icons8_warning_24
                                                            Label1.Text = "The battery needs to be replaced!"
                                                            lbpercent.Text = "0%"
                                                            lbpower.Text = "N/A"
                                                            ' Uses the same reset as the normal path, leaving
                                                            ' the charge bar empty.
                                                            bindicator_Inactive()
                                                            lbchargingrate.Text = "N/A"
                                                            lbdischargingrate.Text = "N/A"
                                                        End If
                                                    End Sub))
                    End If
                Catch
                End Try
            End Try

            ' Sets the poll interval; FormClosing's 1000 ms Join is sized to cover one sleep.
            Thread.Sleep(1000)
        Loop While running AndAlso Not closings

    End Sub

    ''' <summary>
    ''' Maps the Win32_Battery BatteryStatus code text to a label; codes not listed, such as "0" or
    ''' "10", and any non-numeric text give "Unknown".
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
    ''' Runs on a pool thread. It runs powercfg only when the report file is missing, so later runs
    ''' reuse the existing report, and then it parses the file inside Invoke because it writes
    ''' labels directly. e.Result receives a status string, but the RunWorkerCompleted handler is
    ''' empty and never reads it.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' The battery report is written as HTML to this path in the application folder and
            ' parsed with regular expressions below.
            Dim reportPath As String = IO.Path.Combine(Application.StartupPath, "temp.h")
            If IO.File.Exists(reportPath) = False Then
                ' The quotes keep a path containing spaces as a single /output argument.
                Dim powerProcessInfo As New ProcessStartInfo(IO.Path.Combine(Environment.SystemDirectory, "powercfg.exe"), "/batteryreport /output """ & reportPath & """")
                powerProcessInfo.CreateNoWindow = True
                ' With UseShellExecute True, CreateNoWindow has no effect; the Hidden window style
                ' is what hides the console.
                powerProcessInfo.UseShellExecute = True
                powerProcessInfo.WindowStyle = ProcessWindowStyle.Hidden
                Using powerReportProcess As Process = Process.Start(powerProcessInfo)
                    powerReportProcess.WaitForExit()
                End Using
                ' Waits one more second after powercfg exits before checking for the file.
                System.Threading.Thread.Sleep(1000)
            End If

            ' Checked again because powercfg may not have produced the file.
            If IO.File.Exists(reportPath) = True Then
                Dim content As String = File.ReadAllText(reportPath)
                Dim results As New StringBuilder()

                ' Invoke blocks the worker until the parsing finishes, so e.Result is set before
                ' DoWork returns.
                Me.Invoke(New MethodInvoker(Sub()

                                                ' NAME
                                                Dim nameMatch = Regex.Match(content, "<span[^>]*?>NAME</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                                                ' Each pattern finds the span that holds the field
                                                ' label, then captures the next table cell's text up
                                                ' to the following tag; when nothing matches, the
                                                ' label shows "N/A".
                                                lbname.Text = If(nameMatch.Success, nameMatch.Groups(1).Value.Trim(), "N/A")

                                                ' MANUFACTURER
                                                Dim manMatch = Regex.Match(content, "<span[^>]*?>MANUFACTURER</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                                                lbmanufacturer.Text = If(manMatch.Success, manMatch.Groups(1).Value.Trim(), "N/A")

                                                ' SERIAL NUMBER
                                                Dim serMatch = Regex.Match(content, "<span[^>]*?>SERIAL NUMBER</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                                                lbserial.Text = If(serMatch.Success, serMatch.Groups(1).Value.Trim(), "N/A")

                                                ' CHEMISTRY
                                                Dim chemMatch = Regex.Match(content, "<span[^>]*?>CHEMISTRY</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                                                ' Lowercased so that "LIon" or "lion" maps to a
                                                ' readable name; any other value is shown
                                                ' lowercased, for example "N/A" becomes "n/a".
                                                Dim chem As String = If(chemMatch.Success, chemMatch.Groups(1).Value.Trim(), "N/A").ToLower()
                                                lbchemistry.Text = If(chem = "lion", "Lithium-Ion (Li-ion)", chem)

                                                ' Capacități
                                                Dim designCapMatch = Regex.Match(content, "<span[^>]*?>DESIGN CAPACITY</span></td><td>([\d,\.]+)", RegexOptions.IgnoreCase)
                                                ' Captures only digits and separators, so a cell of
                                                ' "45,020 mWh" yields "45,020".
                                                Dim fullCapMatch = Regex.Match(content, "<span[^>]*?>FULL CHARGE CAPACITY</span></td><td>([\d,\.]+)", RegexOptions.IgnoreCase)

                                                Dim designValue As Integer = 0
                                                Dim fullValue As Integer = 0

                                                ' Parsare corectă cu eliminare de puncte și virgule din stilul european/american
                                                If designCapMatch.Success Then
                                                    ' Both separators are removed, so "45,020" and
                                                    ' "45.020" both parse to 45020; if TryParse fails,
                                                    ' the value is 0 and the label shows "N/A".
                                                    Integer.TryParse(designCapMatch.Groups(1).Value.Replace(".", "").Replace(",", "").Trim(), designValue)
                                                End If

                                                If fullCapMatch.Success Then
                                                    Integer.TryParse(fullCapMatch.Groups(1).Value.Replace(".", "").Replace(",", "").Trim(), fullValue)
                                                End If

                                                ' Report capacities are passed as mWh at a fixed
                                                ' 11000 mV. For example, 45020 gives "45.020 Wh
                                                ' (4093 mAh)".
                                                lbdesigncapacity.Text = If(designValue > 0, ConvertToCapacityString(designValue, 11000), "N/A")
                                                lbfullcharge.Text = If(fullValue > 0, ConvertToCapacityString(fullValue, 11000), "N/A")


                                                ' CYCLE COUNT
                                                Dim cycleMatch = Regex.Match(content, "<span[^>]*?>CYCLE COUNT</span></td><td>([^<]+)", RegexOptions.IgnoreCase)
                                                e.Result = results.ToString()
                                            End Sub))
            Else
                e.Result = "battery-report.html not found!"
            End If
        Catch ex As Exception
            ' Any failure, including a failed powercfg start, ends up here, and no label is
            ' changed.
            e.Result = "Error reading battery info: " & ex.Message
        End Try
    End Sub


    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Sets ProgressBar1 to the percentage rounded down to a multiple of ten: 67 gives 60 and 9
    ''' gives 0. Each condition that holds overwrites the one before it, so the highest wins, and
    ''' values above 100 stop at 100.
    ''' </summary>
    Private Sub UpdateBatteryIndicators(ByVal percent As Integer)
        bindicator_Inactive()

        ' Light up indicators based on battery percentage
        If percent >= 10 Then ProgressBar1.Value = 10
        If percent >= 20 Then ProgressBar1.Value = 20
        If percent >= 30 Then ProgressBar1.Value = 30
        If percent >= 40 Then ProgressBar1.Value = 40
        If percent >= 50 Then ProgressBar1.Value = 50
        If percent >= 60 Then ProgressBar1.Value = 60
        If percent >= 70 Then ProgressBar1.Value = 70
        If percent >= 80 Then ProgressBar1.Value = 80
        If percent >= 90 Then ProgressBar1.Value = 90
        If percent >= 100 Then ProgressBar1.Value = 100
    End Sub

    ''' <summary>
    ''' Draws a gradient background, fixed horizontal lines every 20 px, vertical lines every 40 px
    ''' shifted left by gridOffset, and then the history line. It runs on the UI thread, where
    ''' batteryHistory is also changed, so the list is not modified while it is being drawn.
    ''' </summary>
    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Fundal cu gradient
        Dim rect = PictureBox1.ClientRectangle
        Using bgBrush As New Drawing2D.LinearGradientBrush(rect, Color.Navy, Color.MidnightBlue, Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(bgBrush, rect)
        End Using

        ' Grid cu efect infinit și animat
        Dim smallStep As Integer = 20
        Using gridSmallPen As New Pen(Color.FromArgb(40, Color.White))
            ' The horizontal lines stay fixed; only the vertical lines scroll.
            For y = 0 To rect.Height Step smallStep
                g.DrawLine(gridSmallPen, 0, y, rect.Width, y)
            Next
        End Using

        Dim bigStep As Integer = 40
        Using gridBigPen As New Pen(Color.FromArgb(40, Color.White))
            ' With a gridOffset of 6, lines fall at -6, 34, 74 and so on; the first one is
            ' off-screen.
            For x = -gridOffset To rect.Width Step bigStep
                g.DrawLine(gridBigPen, x, 0, x, rect.Height)
            Next
        End Using

        ' Grafic de linii pentru istoric
        If batteryHistory.Count >= 2 Then
            Using linePen As New Pen(Color.LimeGreen, 1.5F)
                Using shadowPen As New Pen(Color.FromArgb(80, Color.Black), 2.5F)
                    Using pointBrush As New SolidBrush(Color.LimeGreen)
                        ' Each sample takes one pixel column from the left edge, so 318 points
                        ' span x from 0 to 317.
                        For i As Integer = 1 To batteryHistory.Count - 1
                            Dim x1 As Integer = i - 1
                            ' Maps 0–100 percent to y 85–0 with integer division: 50% gives 85 -
                            ' 4250 \ 100 = 43. The plot uses only the top 86 px, whatever the
                            ' control's height.
                            Dim y1 As Integer = 85 - (batteryHistory(i - 1) * 85 \ 100)
                            Dim x2 As Integer = i
                            Dim y2 As Integer = 85 - (batteryHistory(i) * 85 \ 100)
                            ' The shadow is drawn first, offset 1 px down and right, so the green
                            ' line covers it.
                            g.DrawLine(shadowPen, x1 + 1, y1 + 1, x2 + 1, y2 + 1)
                            g.DrawLine(linePen, x1, y1, x2, y2)
                            ' Draws a 4 px dot centred on every point except the first.
                            g.FillEllipse(pointBrush, x2 - 2, y2 - 2, 4, 4)
                        Next
                    End Using
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Divides by 1000 and keeps three decimals. For example, 12500 gives "12.500 W" in the
    ''' current culture.
    ''' </summary>
    Private Function FormatPower(mwValue As Integer) As String
        ' Formateaza puterea in mW
        Return FormatNumber(mwValue / 1000, 3) & " W"
    End Function

    Private Function ConvertToCapacityString(mwValue As Integer, voltage As Integer, Optional isRate As Boolean = False) As String
        ' Presupunem ca ratele sunt in mW; conversia foloseste tensiunea bateriei (implicit 11V)
        If voltage <= 0 Then voltage = 11000
        ' Treats the rate as mW and the voltage as mV. For example, 15000 at 11000 mV gives 15000
        ' * 1000 / 11000 = 1363.6, rounded by CInt to 1364. A rate gives "15.000 W (1364 mA)", a
        ' capacity in mWh "15.000 Wh (1364 mAh)", with separators following the current culture.
        Dim mahValue As Integer = CInt((mwValue * 1000.0) / voltage)
        Dim hours As String = If(isRate, "", "h")
        ' mwValue / 1000 is floating-point division, so 45020 keeps its fraction and shows as
        ' "45.020" with a period as the decimal separator.
        Return FormatNumber(mwValue / 1000, 3) & " W" & hours & " (" & mahValue & " mA" & hours & ")"
    End Function

    Private Sub lbpercent_Click(sender As Object, e As EventArgs) Handles lbpercent.Click

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Remove focus from Button1
        Me.ActiveControl = Nothing
    End Sub
End Class
