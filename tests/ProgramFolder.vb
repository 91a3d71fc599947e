Imports System.IO

' The parts keep their state in shared fields (and the stand-ins theirs), so test classes run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The parts read their data files from Application.StartupPath, which under the test host is the
''' host's own folder: copy the data files that the build put beside the tests there.
''' </summary>
Public Module ProgramFolder
    Private mDone As Boolean

    Public Function Prepare() As String
        Dim target As String = Application.StartupPath
        SyncLock GetType(ProgramFolder)
            If Not mDone Then
                Dim source As String = AppDomain.CurrentDomain.BaseDirectory
                For Each f As String In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
                    Dim ext As String = Path.GetExtension(f).ToLowerInvariant()
                    If ext = ".dll" OrElse ext = ".pdb" OrElse ext = ".exe" OrElse ext = ".config" Then Continue For
                    Dim dest As String = Path.Combine(target, f.Substring(source.Length).TrimStart("/"c))
                    Directory.CreateDirectory(Path.GetDirectoryName(dest))
                    If Not File.Exists(dest) OrElse File.GetLastWriteTimeUtc(dest) < File.GetLastWriteTimeUtc(f) Then File.Copy(f, dest, True)
                Next
                mDone = True
            End If
        End SyncLock
        Return target
    End Function
End Module
