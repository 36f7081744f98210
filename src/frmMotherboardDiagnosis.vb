' Shows a motherboard temperature read through a TwinCAT ADS client. On load it connects, requires
' the Run state, reads a count and an index list from group &H5000, and takes the first entry
' whose offset-7 value equals 32 to derive the index group to poll. Only after that is the timer
' enabled; each tick reads offset 0 of that group into the bar and label. Closing the form
' disposes the shared client.
Imports TwinCAT.Ads

Public Class frmMotherboardDiagnosis

    Dim tcClient As TcAdsClient

    Private _iTemp As Integer
    Private _iIndexGroup As Integer

    Private Sub MotherboardDiagnosis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            tcClient = New TcAdsClient
            tcClient.Connect(300)

            Dim _eState As AdsState = tcClient.ReadState().AdsState
            ' Any state other than Run ends setup here, so the timer stays off.
            If Not (_eState = AdsState.Run) Then
                lblCurrent.Text = "Bad TwinCAT state (" + _eState.ToString + "). Please restart application."
                Exit Sub
            End If

            Dim _iRootCount As UInteger
            _iRootCount = CUInt(tcClient.ReadAny(&H5000, 2, _iRootCount.GetType))
            Dim _iRootIndices As UShort()
            ' Count + 1 values are read; the loop uses entries 1 to the count, so entry 0 is never
            ' checked.
            _iRootIndices = CType(tcClient.ReadAny(&H5000, 1, GetType(UShort()), New Integer() {CInt(_iRootCount + 1)}), UShort())

            For i As Integer = 1 To CInt(_iRootCount)
                Dim _oType As Object
                _oType = tcClient.ReadAny(_iRootIndices(i) + &H5000, 7, _iRootIndices(i).GetType)
                ' The first match wins. With no match, _iIndexGroup stays 0.
                If _oType = 32 Then
                    ' A root entry of 5 gives group &H9005.
                    _iIndexGroup = &H9000 + _iRootIndices(i)
                    Exit For
                End If
            Next

            ' Leaving here keeps the timer off, so index group 0 is never polled.
            If _iIndexGroup = 0 Then
                lblCurrent.Text = "No motherboard temperature module found."
                Exit Sub
            End If

            tmrTimer1.Enabled = True
        Catch ex As Exception
            lblCurrent.Text = ex.Message
        End Try
    End Sub

    Private Sub tmrTimer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimer1.Tick
        Try
            _iTemp = tcClient.ReadAny(_iIndexGroup, 0, _iTemp.GetType)
            ' A reading outside the bar's Minimum to Maximum range throws, and the Catch then
            ' shows the message and zeroes the bar.
            ProgressBar1.Value = _iTemp
            lblCurrent.Text = "Current: " + Convert.ToString(_iTemp) + "°C"
        Catch ex As Exception
            lblCurrent.Text = ex.Message
            ProgressBar1.Value = 0
        End Try
    End Sub

    Private Sub frmMotherboardDiagnosis_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tcClient.Dispose()
    End Sub

End Class
