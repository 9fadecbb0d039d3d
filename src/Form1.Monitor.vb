Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Monitor "

    ''' <summary>
    ''' Applies the Monitor tab to the analyzer in a session of its own and reports an analyzer
    ''' error. Nothing is sent while Form1_Load is still setting the controls.
    ''' </summary>
    Private Sub ApplyMonitor()
        If Not MonitorControl Then Exit Sub
        UPVRemote.ResetUPVErrorInfo()
        UPVRemote.InitiateUpx("localhost")
        If Not UPVRemote.UPVError Then SetUPVMonitor()
        UPVRemote.CloseUpx()
        If UPVRemote.UPVError Then
            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub MonitorOnRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonitorOnRadioButton.CheckedChanged
        ApplyMonitor()
    End Sub

    Private Sub GeneratorRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneratorRadioButton.CheckedChanged
        ApplyMonitor()
    End Sub

    Private Sub SpeakerCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeakerCheckBox.CheckedChanged
        ApplyMonitor()
    End Sub

    ''' <summary>
    ''' Headphones start at -20 dB when the user ticks them; a start restores the saved volume.
    ''' </summary>
    Private Sub HeadphonesCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadphonesCheckBox.CheckedChanged
        If MonitorControl And HeadphonesCheckBox.Checked Then
            VolumeTrackBar.Value = -20
        End If
        ApplyMonitor()
    End Sub

    Private Sub AnlgAuxOutCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnlgAuxOutCheckBox.CheckedChanged
        ApplyMonitor()
    End Sub

    ''' <summary>
    ''' The gain is sent once the track bar has rested for the timer's interval, so dragging it
    ''' does not open a session for every step.
    ''' </summary>
    Private Sub VolumeTrackBar_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VolumeTrackBar.ValueChanged
        If MonitorControl Then
            UPVConnectionTimer.Stop()
            UPVConnectionTimer.Start()
        End If
    End Sub

    Private Sub UPVConnectionTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UPVConnectionTimer.Tick
        UPVConnectionTimer.Stop()
        ApplyMonitor()
    End Sub

    ''' <summary>
    ''' Leaving the Monitor tab switches the monitor off unless Keep Monitor is ticked.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If PreviousTabPage Is TabPage7 And Not KeepMonitorCheckBox.Checked And MonitorOnRadioButton.Checked Then
            MonitorOffRadioButton.Checked = True
        End If
        PreviousTabPage = TabControl1.SelectedTab
    End Sub

#End Region

End Class
