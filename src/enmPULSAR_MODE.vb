''' <summary>
''' Output modes of a ChannelConfig panel, valued as the device's mode numbers in API_MODE_E.
''' </summary>
Public Enum enmPULSAR_MODE
    MODE_PULSED = PulsarAPI.API_MODE_E.API_MODE_PULSED
    MODE_REPEAT = PulsarAPI.API_MODE_E.API_MODE_REPEAT
    MODE_TIMING_BYPASS = PulsarAPI.API_MODE_E.API_MODE_TIMING_BYPASS
    MODE_TEST = PulsarAPI.API_MODE_E.API_MODE_INTERNAL_TRIGGER
End Enum
