''' <summary>
''' Checks that a Pulsar's saveSettings and loadSettings round-trip channel 1. The device starts at
''' 2.5 A and 1500 us, then changes to 8 A and 800 us; once GetSettings shows 800, loadSettings must
''' bring back 1500 and 2.5.
''' </summary>
Public Class CPulsar2Tests
    <Fact>
    Public Sub LoadSettingsReadsBackWhatSaveSettingsWrote()
        SetDevice(60, 1, 2.5, 1500)
        Dim main = StartMain()
        Try
            Dim pulsar = OpenConfig(main, 60).GetPulsar()
            pulsar.saveSettings()
            SetDevice(60, 1, 8.0, 800)
            Dim held As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
            Assert.True(WaitFor(Function()
                                    pulsar.GetSettings(held, 1)
                                    Return held.width = 800
                                End Function))
            pulsar.SetBusy(True)
            pulsar.loadSettings()
            pulsar.GetSettings(held, 1)
            pulsar.SetBusy(False)
            Assert.Equal(1500, held.width)
            Assert.Equal(2.5F, held.current)
        Finally
            main.Close()
        End Try
    End Sub
End Class
