''' <summary>
''' The main window's jobs against the device stand-ins that tests/run.sh starts.
''' </summary>
Public Class AttachedDeviceTests

    <Fact>
    Public Sub ProbeIdentifiesTheConfigTool()
        UI.Run(Sub()
                   Dim w As winMain = Nothing
                   Assert.Empty(UI.Attach("DEVICE_CONFIG_TOOL", w))
                   Assert.Equal("Config Tool Connected", w.lblConfigToolStatus.Text)
                   Assert.True(w.ConnectUnitToolStripMenuItem.Enabled)
                   Assert.Equal("869450000", AttachedDevice.Frequency)
                   Assert.Equal("3", AttachedDevice.HopsTTL)
                   Assert.False(w.AttachedDeviceSettingsToolStripMenuItem.Available)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProbeIdentifiesTheDataGateway()
        UI.Run(Sub()
                   Dim w As winMain = Nothing
                   Assert.Empty(UI.Attach("DEVICE_GATEWAY", w))
                   Assert.Equal("Data-Gateway Connected", w.lblConfigToolStatus.Text)
                   Assert.True(w.AttachedDeviceSettingsToolStripMenuItem.Available)
                   Assert.Equal("Data-Gateway Settings...", w.AttachedDeviceSettingsToolStripMenuItem.Text)
               End Sub)
    End Sub
End Class
