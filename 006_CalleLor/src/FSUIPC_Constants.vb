''' <summary>
''' Result codes of the FSUIPC link (the open codes 1 to 8 and 14 are the ones FSUIPC_Open sets) and the view
''' access flag.
''' </summary>
Friend Module FSUIPC_Constants
    Friend Const FSUIPC_ERR_OK As Integer = 0
    Friend Const FSUIPC_ERR_NOFS As Integer = 2
    Friend Const FSUIPC_ERR_NOTOPEN As Integer = 9
    Friend Const FSUIPC_ERR_NODATA As Integer = 10
    Friend Const FSUIPC_ERR_TIMEOUT As Integer = 11
    Friend Const FSUIPC_ERR_SENDMSG As Integer = 12
    Friend Const FSUIPC_ERR_DATA As Integer = 13
    Friend Const FSUIPC_ERR_SIZE As Integer = 15

    Friend Const FILE_MAP_WRITE As Integer = 2
End Module
