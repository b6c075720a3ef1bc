' Enumerates two choices, Three and Eight, for a gateway count option.
Namespace Omron
Public Enum GatewayCountOption
    Three
    Eight
End Enum
End Namespace
