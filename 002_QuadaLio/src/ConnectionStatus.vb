''' <summary>
''' Connection states from connecting through the two failure kinds to success, with fixed values 0
''' to 5.
''' </summary>
Public Enum ConnectionStatus
    CONNECTING = 0
    CONNECTED = 1
    DISCONNECTED = 2
    CONNECTION_FAILED = 3
    AUTHENTICATION_FAILED = 4
    SUCCESS = 5
End Enum
