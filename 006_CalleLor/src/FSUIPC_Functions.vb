''' <summary>
''' Client side of the FSUIPC offset protocol. Read and Write queue request blocks into the mapped view at
''' m_pNext, and give back a token: the place of the block's data in the view. Process ends the queue with a zero
''' id, hands the view to the simulator window with the registered message, copies the answered view into IPC
''' and flags each read's token in IPCdr; Get then copies a read's data out by its token.
''' </summary>
Friend Class FSUIPC_Functions

    ''' <summary>
    ''' These ids head each block; when Process walks the answered view, it tells reads from writes
    ''' by this id.
    ''' </summary>
    Private Const FS6IPC_READSTATEDATA_ID As Integer = 1
    Private Const FS6IPC_WRITESTATEDATA_ID As Integer = 2
    Private Const FS6IPC_MESSAGE_SUCCESS As Integer = 1
    Private Const SMTO_BLOCK As Integer = 1
    ''' <summary>
    ''' This is the room in the mapped view; CanQueue keeps each queue, including its closing zero
    ''' id, within it.
    ''' </summary>
    Private Const VIEW_SIZE As Integer = 32768

    Public Function FSUIPC_Read(ByVal dwOffset As Integer, ByVal dwSize As Integer, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Dim hdr As FSUIPC_Structs.FS6IPC_READSTATEDATA_HDR
        ' A read block is a 16-byte header followed by dwSize bytes, where the answer comes back.
        If Not CanQueue(16 + dwSize, dwResult) Then Return False
        ' The token is the answer's place counted from the start of the view. For example, a
        ' 4-byte read on an empty queue gets token 16 and leaves IPCAlloc at 20; a 2-byte write
        ' queued next gets 20 + 12 = 32 and leaves IPCAlloc at 34.
        Token = IPCAlloc + 16
        hdr.dwId = FS6IPC_READSTATEDATA_ID
        hdr.dwOffset = dwOffset
        hdr.nBytes = dwSize
        hdr.pDest = New IntPtr(Token)
        Dim block(16 + dwSize - 1) As Byte
        BitConverter.GetBytes(hdr.dwId).CopyTo(block, 0)
        BitConverter.GetBytes(hdr.dwOffset).CopyTo(block, 4)
        BitConverter.GetBytes(hdr.nBytes).CopyTo(block, 8)
        ' pDest carries the token, which is a place in the view, not a process address.
        BitConverter.GetBytes(hdr.pDest.ToInt32()).CopyTo(block, 12)
        Queue(block)
        Return True
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal dwSize As Integer, ByRef param() As Byte, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Dim hdr As FSUIPC_Structs.FS6IPC_WRITESTATEDATA_HDR
        If Not CanQueue(12 + dwSize, dwResult) Then Return False
        ' A write block has a 12-byte header with no destination field, so the value starts at
        ' byte 12.
        Token = IPCAlloc + 12
        hdr.dwId = FS6IPC_WRITESTATEDATA_ID
        hdr.dwOffset = dwOffset
        hdr.nBytes = dwSize
        Dim block(12 + dwSize - 1) As Byte
        BitConverter.GetBytes(hdr.dwId).CopyTo(block, 0)
        BitConverter.GetBytes(hdr.dwOffset).CopyTo(block, 4)
        BitConverter.GetBytes(hdr.nBytes).CopyTo(block, 8)
        Array.Copy(param, 0, block, 12, dwSize)
        Queue(block)
        Return True
    End Function

    ''' <summary>
    ''' Each overload sends the value's bytes in the machine's byte order, with the size fixed by
    ''' the type: 1, 2, 4 or 8 bytes.
    ''' </summary>
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Byte, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 1, New Byte() {param}, Token, dwResult)
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Short, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 2, BitConverter.GetBytes(param), Token, dwResult)
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As UShort, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 2, BitConverter.GetBytes(param), Token, dwResult)
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Integer, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 4, BitConverter.GetBytes(param), Token, dwResult)
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As UInteger, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 4, BitConverter.GetBytes(param), Token, dwResult)
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Double, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 8, BitConverter.GetBytes(param), Token, dwResult)
    End Function

    Public Function FSUIPC_Process(ByRef dwResult As Integer) As Boolean
        Dim dwError As Integer
        Dim used As Integer = IPCAlloc
        Dim pos As Integer = 0
        If m_pView = 0 Then
            dwResult = FSUIPC_Constants.FSUIPC_ERR_NOTOPEN
            Return False
        End If
        If used = 0 Then
            dwResult = FSUIPC_Constants.FSUIPC_ERR_NODATA
            Return False
        End If
        ' Closes the queue with a zero id at the next free place; CanQueue kept these 4 bytes
        ' free.
        FSUIPC_Declares.CopyMemory(m_pNext, New Byte(3) {}, 4)
        m_pNext = m_pView
        ' The queue and every ready flag are reset before sending. After a failed Process, all
        ' queued requests are gone and no earlier token reads as ready.
        IPCAlloc = 0
        Array.Clear(IPCdr, 0, IPCdr.Length)
        ' Blocks for up to 2000 ms. The atom tells the simulator which mapping to read, and
        ' dwError receives its reply.
        If FSUIPC_Declares.SendMessageTimeout(m_hWnd, m_msg, m_atom, 0, SMTO_BLOCK, 2000, dwError) = 0 Then
            ' A zero last error is taken as a timeout, which HandleError lets the link survive.
            ' Any other error becomes ERR_SENDMSG, which HandleError treats as the link being
            ' lost.
            dwResult = If(FSUIPC_Declares.GetLastError() = 0, FSUIPC_Constants.FSUIPC_ERR_TIMEOUT, FSUIPC_Constants.FSUIPC_ERR_SENDMSG)
            Return False
        End If
        If dwError <> FS6IPC_MESSAGE_SUCCESS Then
            dwResult = FSUIPC_Constants.FSUIPC_ERR_DATA
            Return False
        End If
        ' Only the used bytes are copied, so IPC beyond them keeps its older contents.
        FSUIPC_Declares.CopyMemory(IPC, m_pView, used)
        ' Walks the blocks by their sizes. With the queue in the example above, the read at 0
        ' flags 16 and moves to 20; the write at 20 moves to 34, which ends the walk.
        Do While pos < used
            If BitConverter.ToInt32(IPC, pos) = FS6IPC_READSTATEDATA_ID Then
                IPCdr(pos + 16) = True
                pos += 16 + BitConverter.ToInt32(IPC, pos + 8)
            Else
                pos += 12 + BitConverter.ToInt32(IPC, pos + 8)
            End If
        Loop
        dwResult = FSUIPC_Constants.FSUIPC_ERR_OK
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByVal dwSize As Integer, ByRef Result() As Byte) As Boolean
        If Not Ready(Token) Then Return False
        ' Result must already hold at least dwSize bytes; the data is valid only until the next
        ' Process clears the flags.
        Array.Copy(IPC, Token, Result, 0, dwSize)
        Return True
    End Function

    ''' <summary>
    ''' The type of Result decides how many bytes are read at the token.
    ''' </summary>
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Byte) As Boolean
        If Not Ready(Token) Then Return False
        Result = IPC(Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Short) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToInt16(IPC, Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As UShort) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToUInt16(IPC, Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Integer) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToInt32(IPC, Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As UInteger) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToUInt32(IPC, Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Long) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToInt64(IPC, Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Single) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToSingle(IPC, Token)
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Double) As Boolean
        If Not Ready(Token) Then Return False
        Result = BitConverter.ToDouble(IPC, Token)
        Return True
    End Function

    ''' <summary>
    ''' Only read tokens are ever flagged, so a write's token, or one from before the last Process,
    ''' returns False.
    ''' </summary>
    Private Function Ready(ByVal Token As Integer) As Boolean
        Return Token >= 0 AndAlso Token < IPCdr.Length AndAlso IPCdr(Token)
    End Function

    ''' <summary>A block fits when the link is open and the view keeps room for it and the closing zero id.</summary>
    Private Function CanQueue(ByVal size As Integer, ByRef dwResult As Integer) As Boolean
        If m_pView = 0 Then
            dwResult = FSUIPC_Constants.FSUIPC_ERR_NOTOPEN
            Return False
        End If
        ' For example, with 32000 bytes queued, a 4-byte read needs 32000 + 20 + 4 = 32024 and
        ' still fits.
        If IPCAlloc + size + 4 > VIEW_SIZE Then
            dwResult = FSUIPC_Constants.FSUIPC_ERR_SIZE
            Return False
        End If
        dwResult = FSUIPC_Constants.FSUIPC_ERR_OK
        Return True
    End Function

    ''' <summary>
    ''' m_pNext and IPCAlloc advance together, so IPCAlloc stays the distance from the view's start
    ''' to the next free place.
    ''' </summary>
    Private Sub Queue(ByVal block As Byte())
        FSUIPC_Declares.CopyMemory(m_pNext, block, block.Length)
        m_pNext += block.Length
        IPCAlloc += block.Length
    End Sub

End Class
