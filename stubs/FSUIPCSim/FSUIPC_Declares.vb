' Stands in for the Windows API (user32 / kernel32) that the FSUIPC link declares: window lookup, registered
' window messages, global atoms, named file mappings and their views, the message send and the memory copy.
' The only window is the simulator's (FS9Sim.vb). Handles are small integers; a view's "address" is its slot
' number times 64 KB, so an address is a slot plus an offset into that mapping's buffer.
Public Module FSUIPC_Declares

    Private mLastError As Integer
    Private ReadOnly mLock As New Object
    Private ReadOnly mMessages As New List(Of String)
    Private ReadOnly mAtoms As New Dictionary(Of Integer, String)
    Private ReadOnly mMapNames As New Dictionary(Of Integer, String)
    Private ReadOnly mMappings As New Dictionary(Of String, Byte())
    Private ReadOnly mViews As New Dictionary(Of Integer, Byte())
    Private mNextHandle As Integer = 4
    Private mNextAtom As Integer = &HC000

    Public Function FindWindowEx(ByVal hWndParent As Integer, ByVal hWndChildAfter As Integer, ByVal lpszClass As String, ByVal lpszWindow As String) As Integer
        Return FS9Sim.FindWindow(lpszClass)
    End Function

    Public Function RegisterWindowMessage(ByVal lpString As String) As Integer
        SyncLock mLock
            If Not mMessages.Contains(lpString) Then mMessages.Add(lpString)
            Return &HC000 + mMessages.IndexOf(lpString)
        End SyncLock
    End Function

    Public Function GetCurrentProcessId() As Integer
        Return System.Diagnostics.Process.GetCurrentProcess().Id
    End Function

    Public Function GlobalAddAtom(ByVal lpString As String) As Integer
        SyncLock mLock
            For Each a As KeyValuePair(Of Integer, String) In mAtoms
                If a.Value = lpString Then Return a.Key
            Next
            mNextAtom += 1
            mAtoms(mNextAtom) = lpString
            Return mNextAtom
        End SyncLock
    End Function

    Public Function GlobalDeleteAtom(ByVal nAtom As Integer) As Integer
        SyncLock mLock
            mAtoms.Remove(nAtom)
        End SyncLock
        Return 0
    End Function

    ''' <summary>A mapping already held under the name is handed out again, with last error 183 (already exists).</summary>
    Public Function CreateFileMapping(ByVal hFile As Integer, ByVal lpFileMappingAttributes As Integer, ByVal flProtect As Integer, ByVal dwMaximumSizeHigh As Integer, ByVal dwMaximumSizeLow As Integer, ByVal lpName As String) As Integer
        SyncLock mLock
            mLastError = If(mMappings.ContainsKey(lpName), 183, 0)
            If mLastError = 0 Then mMappings(lpName) = New Byte(dwMaximumSizeLow - 1) {}
            mNextHandle += 4
            mMapNames(mNextHandle) = lpName
            Return mNextHandle
        End SyncLock
    End Function

    Public Function GetLastError() As Integer
        Return mLastError
    End Function

    Public Function MapViewOfFile(ByVal hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, ByVal dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal dwNumberOfBytesToMap As Integer) As Integer
        SyncLock mLock
            If Not mMapNames.ContainsKey(hFileMappingObject) Then Return 0
            Dim slot As Integer = 1
            Do While mViews.ContainsKey(slot << 16)
                slot += 1
            Loop
            mViews(slot << 16) = mMappings(mMapNames(hFileMappingObject))
            Return slot << 16
        End SyncLock
    End Function

    Public Function UnmapViewOfFile(ByVal lpBaseAddress As IntPtr) As Integer
        SyncLock mLock
            Return If(mViews.Remove(lpBaseAddress.ToInt32()), 1, 0)
        End SyncLock
    End Function

    ''' <summary>Closing the last handle of a mapping frees it.</summary>
    Public Function CloseHandle(ByVal hObject As Integer) As Integer
        SyncLock mLock
            If Not mMapNames.ContainsKey(hObject) Then Return 0
            Dim name As String = mMapNames(hObject)
            mMapNames.Remove(hObject)
            If Not mMapNames.ContainsValue(name) Then mMappings.Remove(name)
            Return 1
        End SyncLock
    End Function

    Public Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    ''' <summary>
    ''' Delivers a message to a window and waits for its answer. The simulator window takes wParam as the atom
    ''' naming the caller's mapping. A window that is not there fails with last error 1400 (invalid window).
    ''' </summary>
    Public Function SendMessageTimeout(ByVal hWnd As Integer, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As Integer) As Integer
        SyncLock mLock
            If hWnd = 0 OrElse FS9Sim.FindWindow("FS98MAIN") <> hWnd Then
                mLastError = 1400
                Return 0
            End If
            mLastError = 0
            lpdwResult = 0
            If Msg = RegisterWindowMessage("FSASMLIB:IPC") AndAlso mAtoms.ContainsKey(wParam) AndAlso mMappings.ContainsKey(mAtoms(wParam)) Then
                lpdwResult = FS9Sim.HandleIPC(mMappings(mAtoms(wParam)))
            End If
            Return 1
        End SyncLock
    End Function

    ''' <summary>RtlMoveMemory into a view.</summary>
    Public Sub CopyMemory(ByVal Destination As Integer, ByVal Source As Byte(), ByVal Length As Integer)
        SyncLock mLock
            Array.Copy(Source, 0, mViews(Destination And &HFFFF0000), Destination And &HFFFF, Length)
        End SyncLock
    End Sub

    ''' <summary>RtlMoveMemory out of a view.</summary>
    Public Sub CopyMemory(ByVal Destination As Byte(), ByVal Source As Integer, ByVal Length As Integer)
        SyncLock mLock
            Array.Copy(mViews(Source And &HFFFF0000), Source And &HFFFF, Destination, 0, Length)
        End SyncLock
    End Sub

End Module
