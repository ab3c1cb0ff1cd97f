' Stand-in for OneWayX.TxAppStatus, the status values of the OneWay licensing control. Numbered in
' the order the program lists them; 0, which the program uses as its initial value, is not APP_OK.
Namespace OneWayX

    Public Enum TxAppStatus
        APP_REMOVED = 0
        APP_SERVER_NOT_RESPONDING = 1
        APP_NEWLY_INSTALLED = 2
        APP_EXPIRED = 3
        APP_BAD_COMPUTER_NAME = 4
        APP_OK = 5
        APP_TOO_MANY_COMPUTERS = 6
        APP_NOT_FOUND = 7
    End Enum

End Namespace
