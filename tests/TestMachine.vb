Imports System.Globalization
Imports System.Runtime.ExceptionServices
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' The test machine: a WMI repository for the System.Management stand-in, named by WMI_REPOSITORY
''' (cmd.exe and powercfg inherit it), and a message pump for the forms under test.
''' </summary>
Friend Module TestMachine
    Private ReadOnly repository As String = Path.Combine(Path.GetTempPath(), "hardmon-tests.ini")

    ''' <summary>
    ''' Writes the sample laptop, changed by edit, as the repository.
    ''' </summary>
    Sub UseRepository(Optional edit As Func(Of String, String) = Nothing)
        CultureInfo.DefaultThreadCurrentCulture = CultureInfo.InvariantCulture
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Dim text As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "wmi-repository.ini"))
        If edit IsNot Nothing Then text = edit(text)
        File.WriteAllText(repository, text)
        Environment.SetEnvironmentVariable("WMI_REPOSITORY", repository)
    End Sub

    Sub EditRepository(edit As Func(Of String, String))
        File.WriteAllText(repository, edit(File.ReadAllText(repository)))
    End Sub

    ''' <summary>
    ''' Drops the instances of every class whose name contains the word.
    ''' </summary>
    Function Without(text As String, word As String) As String
        Return Regex.Replace(text, "\[[^\]]*" & word & "[^\]]*\][^\[]*", "")
    End Function

    ''' <summary>
    ''' Pumps messages until the condition holds; fails the test after 20 seconds.
    ''' </summary>
    Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(20)
        Do Until condition()
            If Date.Now > deadline Then Throw New TimeoutException("condition not met in 20 s")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the test on a new STA thread and rethrows what it throws.
    ''' </summary>
    Sub OnOwnThread(test As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim worker As New Thread(Sub()
                                     Try
                                         test()
                                     Catch ex As Exception
                                         failure = ExceptionDispatchInfo.Capture(ex)
                                     End Try
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Function ReportPath() As String
        Return Path.Combine(Application.StartupPath, "temp.h")
    End Function
End Module
