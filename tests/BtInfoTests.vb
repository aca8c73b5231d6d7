Imports HardMon

''' <summary>
''' The Battery Info screen, shown on a test repository with its report written anew by powercfg.
''' </summary>
Public Class BtInfoTests
    ''' <summary>
    ''' Deletes the report first so that btInfo's values must come from a report written anew. It
    ''' then waits for ready before running check, and always closes the window.
    ''' </summary>
    Private Shared Sub Show(check As Action(Of btInfo), ready As Func(Of btInfo, Boolean))
        OnOwnThread(Sub()
                        File.Delete(ReportPath())
                        Dim info As New btInfo()
                        info.Show()
                        Try
                            WaitFor(Function() ready(info))
                            check(info)
                        Finally
                            info.Close()
                        End Try
                    End Sub)
    End Sub

    <Fact>
    Public Sub Shows_TheReportDetailsAndTheLiveChargeStatusAndRate()
        UseRepository()
        ' The checks run only after the name and charge labels show the sample battery's values.
        Show(Sub(info)
                 Assert.Equal("Generic Power Co.", info.lbmanufacturer.Text)
                 Assert.Equal("SB-0001-2468", info.lbserial.Text)
                 Assert.Equal("Lithium-Ion (Li-ion)", info.lbchemistry.Text)
                 ' Capacities show watt-hours to three decimals, followed by the milliamp-hour
                 ' figure in brackets.
                 Assert.Equal("42.000 Wh (3818 mAh)", info.lbdesigncapacity.Text)
                 Assert.Equal("38.640 Wh (3513 mAh)", info.lbfullcharge.Text)
                 Assert.Equal("AC Power", info.lbpower.Text)
                 Assert.Equal("15.000 W (1235 mA)", info.lbchargingrate.Text)
                 ' While on AC power and charging, the discharging rate shows as a dash.
                 Assert.Equal("-", info.lbdischargingrate.Text)
                 Assert.Equal(70, info.ProgressBar1.Value)
                 Assert.Equal("Battery status: normal", info.Label1.Text)
             End Sub,
             Function(info) info.lbname.Text = "Sample Battery" AndAlso info.lbpercent.Text = "76%")
    End Sub

    <Fact>
    Public Sub NoBattery_ShowsTheWarningState()
        ' With the battery sections left out, the screen shows its warning state; the test waits
        ' for the replace-battery message before checking the rest.
        UseRepository(Function(t) Without(t, "Battery"))
        Show(Sub(info)
                 Assert.Equal("0%", info.lbpercent.Text)
                 Assert.Equal("N/A", info.lbpower.Text)
                 Assert.Equal("N/A", info.lbchargingrate.Text)
                 Assert.Equal(0, info.ProgressBar1.Value)
                 Assert.Equal("N/A", info.lbname.Text)
             End Sub,
             Function(info) info.Label1.Text = "The battery needs to be replaced!")
    End Sub
End Class
