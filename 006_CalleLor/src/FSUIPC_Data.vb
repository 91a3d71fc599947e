''' <summary>
''' State shared by every FSUIPC class of this part: the one functions object, the link handles, the request
''' buffer with its data-ready flags, the versions read at open, and the structures the readers fill.
''' </summary>
Friend Module FSUIPC_Data
    Friend mFSUIPCFunctions As FSUIPC_Functions
    Friend mLoggingPath As String

    Friend mStruct1 As FSUIPC_Structs.Struct1
    Friend mStruct2 As FSUIPC_Structs.Struct2
    Friend mStruct3 As FSUIPC_Structs.Struct3
    Friend mStruct4 As FSUIPC_Structs.Struct4
    Friend mStruct5 As FSUIPC_Structs.Struct5
    Friend mStruct6 As FSUIPC_Structs.Struct6
    Friend mStruct8 As FSUIPC_Structs.Struct8
    Friend mStruct9 As FSUIPC_Structs.Struct9

    Friend bReadyFly As Boolean
    Friend recvdlat As Boolean
    Friend recvdlon As Boolean
    Friend backupConnectedFlag As Boolean

    ' Link: simulator window, registered message, atom naming the mapping, mapping, view and next free place in it.
    Friend m_hWnd As Integer
    Friend m_msg As Integer
    Friend m_atom As Integer
    Friend m_hMap As Integer
    Friend m_pView As Integer
    Friend m_pNext As Integer

    Friend FSUIPC_Version As Integer
    Friend FSUIPC_FS_Version As Integer
    Friend FSUIPC_Lib_Version As Integer

    ''' <summary>Bytes queued in the view since the last Process.</summary>
    Friend IPCAlloc As Integer
    ''' <summary>The view as the simulator answered it; a read's data sits at its token.</summary>
    Friend IPC(65568) As Byte
    ''' <summary>True at the token of each read the last Process answered.</summary>
    Friend IPCdr(65568) As Boolean
End Module
