' Stand-in for Windows' powercfg: "powercfg /batteryreport /output <file>" writes an HTML battery report
' from the root\wmi battery classes that the System.Management stand-in serves.
Module Program
    Function Main(args As String()) As Integer
        ' This stub accepts only these three arguments. Real powercfg also takes /batteryreport
        ' alone, writing battery-report.html in the current directory, and its report holds far
        ' more than these rows.
        If args.Length <> 3 OrElse Not args(0).Equals("/batteryreport", StringComparison.OrdinalIgnoreCase) OrElse Not args(1).Equals("/output", StringComparison.OrdinalIgnoreCase) Then
            Console.Error.WriteLine("Usage: powercfg /batteryreport /output <file>")
            Return 1
        End If
        Dim full = Query("BatteryFullChargedCapacity")
        Dim cycles = Query("BatteryCycleCount")
        Dim html As New StringBuilder("<!DOCTYPE html><html><head><title>Battery report</title></head><body><h1>Battery report</h1>")
        Dim i As Integer = 0
        For Each b In Query("BatteryStaticData")
            html.Append("<h2>Battery " & (i + 1) & "</h2><table>")
            Row(html, "NAME", b("DeviceName"))
            Row(html, "MANUFACTURER", b("ManufactureName"))
            Row(html, "SERIAL NUMBER", b("SerialNumber"))
            Row(html, "CHEMISTRY", b("Chemistry"))
            Row(html, "DESIGN CAPACITY", MWh(b("DesignedCapacity")))
            If i < full.Count Then Row(html, "FULL CHARGE CAPACITY", MWh(full(i)("FullChargedCapacity")))
            If i < cycles.Count Then Row(html, "CYCLE COUNT", cycles(i)("CycleCount"))
            html.Append("</table>")
            i += 1
        Next
        html.Append("</body></html>")
        File.WriteAllText(args(2), html.ToString())
        Console.WriteLine("Battery life report saved to file path " & Path.GetFullPath(args(2)) & ".")
        Return 0
    End Function

    Private Function Query(cls As String) As List(Of ManagementObject)
        Return New ManagementObjectSearcher("root\wmi", "SELECT * FROM " & cls).Get().Cast(Of ManagementObject)().ToList()
    End Function

    Private Function MWh(value As Object) As String
        Return Long.Parse(value.ToString()).ToString("N0", CultureInfo.InvariantCulture) & " mWh"
    End Function

    Private Sub Row(html As StringBuilder, name As String, value As Object)
        html.Append("<tr><td><span class=""label"">" & name & "</span></td><td>" & Convert.ToString(value) & "</td></tr>")
    End Sub
End Module
