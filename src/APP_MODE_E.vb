''' <summary>
''' Names five operating modes, numbered from zero in the order listed.
''' </summary>
Public Enum APP_MODE_E
    APP_MODE_PULSED
    APP_MODE_CONTINUOUS
    APP_MODE_TIMING_BYPASS
    APP_MODE_INTERNAL_TRIGGER
    APP_MODE_GATED_CONTINUOUS
End Enum
