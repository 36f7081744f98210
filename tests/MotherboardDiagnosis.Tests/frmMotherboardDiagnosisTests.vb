' The form's jobs, run as the program runs them: Load finds the module, the timer shows its temperature.
Public Class frmMotherboardDiagnosisTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test writes its own target file and
    ''' Dispose deletes it.
    ''' </summary>
    Private ReadOnly _sTarget As String = Path.GetTempFileName()

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(_sTarget)
    End Sub

    ' Three roots; roots 2 and 3 are both of type 32, root 2 with the given temperature, root 3 with 99.
    Private Sub WriteTarget(ByVal sState As String, ByVal iTemp As Integer)
        ' BitConverter.GetBytes(42) gives little-endian bytes on a little-endian host, and
        ' ToString with the dashes replaced yields "2A 00 00 00", the layout the client parses.
        File.WriteAllLines(_sTarget, {"State " & sState, "5000 2 03 00 00 00", "5000 1 03 00 01 00 02 00 03 00",
            "5001 7 05 00", "5002 7 20 00", "5003 7 20 00", "9003 0 63 00 00 00",
            "9002 0 " & BitConverter.ToString(BitConverter.GetBytes(iTemp)).Replace("-", " ")})
    End Sub

    ' Pumps the form's messages for long enough that the timer (100 ms) ticks several times.
    Private Shared Sub Pump()
        ' 700 ms against a 100 ms timer leaves room for about seven ticks, and DoEvents lets the
        ' timer's messages run on this thread.
        Dim _dEnd As Date = Date.Now.AddMilliseconds(700)
        While Date.Now < _dEnd
            Application.DoEvents()
        End While
    End Sub

    Private Function Shown(ByVal sTarget As String) As frmMotherboardDiagnosis
        ' The client takes the file name from ADS_TARGET when it connects, so the variable is set
        ' before the form exists.
        Environment.SetEnvironmentVariable("ADS_TARGET", sTarget)
        Dim _fForm As New frmMotherboardDiagnosis
        _fForm.Show()
        Pump()
        Return _fForm
    End Function

    <Fact>
    Public Sub ShowsTheFirstTemperatureModule()
        WriteTarget("Run", 42)
        Using _fForm = Shown(_sTarget)
            Assert.Equal("Current: 42°C", _fForm.Controls("lblCurrent").Text)
            Assert.Equal(42, CType(_fForm.Controls("ProgressBar1"), ProgressBar).Value)
        End Using
    End Sub

    <Fact>
    Public Sub PollsNothingWhenTheTargetIsNotInRun()
        WriteTarget("Stop", 42)
        Using _fForm = Shown(_sTarget)
            ' The State line "Stop" parses to AdsState.Stop, whose name appears in the message.
            Assert.Equal("Bad TwinCAT state (Stop). Please restart application.", _fForm.Controls("lblCurrent").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsTheErrorAndEmptiesTheBarForATemperatureOutOfRange()
        WriteTarget("Run", 42)
        Using _fForm = Shown(_sTarget)
            ' The client rereads the file at every call, so later ticks see 150 without
            ' reconnecting.
            WriteTarget("Run", 150)
            Pump()
            Assert.DoesNotContain("Current", _fForm.Controls("lblCurrent").Text)
            Assert.Equal(0, CType(_fForm.Controls("ProgressBar1"), ProgressBar).Value)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsWhyTheTargetCannotBeRead()
        Dim _sMissing As String = _sTarget & ".missing"
        ' Connect only checks that the variable is set, so the failure comes when the absent file
        ' is read, and the label must show a message naming the path.
        Using _fForm = Shown(_sMissing)
            Assert.Contains(_sMissing, _fForm.Controls("lblCurrent").Text)
        End Using
    End Sub

End Class
