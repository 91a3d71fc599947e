''' <summary>
''' Encapsulates the World Magnetic Model
''' </summary>
''' <remarks>Because ASE will be running in a Dome, it is probably not necessary to provide accurate Magnetic Variation.  As a result, all updates to the WMM
'''  are skipped.  One could imagine a scenario where where ASE is running "inside the dome", but interacting with the OpenFly remotely.</remarks>

Public Class WMM
	Public LineArray() As String
	''' <summary>
	''' Reads the file only if it exists. With no file, LineArray stays Nothing, so callers must
	''' test it before use.
	''' </summary>
	Sub New(ByVal WMMfilename As String, ByVal AppDataPath As String)
		Dim FNum As Integer
		Try
			If Dir(WMMfilename) <> "" Then
				'open wmm file
				FNum = FreeFile()
				FileOpen(FNum, WMMfilename, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
				'
				'
				Do Until EOF(FNum) = True
					If LineArray Is Nothing Then
						ReDim LineArray(0)
					Else
						' The array grows by one slot per line read, so each line lands at the
						' new upper bound.
						ReDim Preserve LineArray(UBound(LineArray) + 1)
					End If
					LineArray(UBound(LineArray)) = LineInput(FNum)
				Loop
				'
				FileClose(FNum)
				'
				'===============================================================
				PeldaTo.DraroFen_Logging.LogMessage(AppDataPath, "World Magnetic Model has been loaded...", "ASE_Log.txt", True, True)
				'
			End If
		Catch Exc As Exception
			' Load errors are logged and not rethrown, so construction still succeeds,
			' possibly with only part of the file read.
			PeldaTo.DraroFen_Logging.LogMessage(AppDataPath, "Error loading WMM data: " & Exc.Message, "ASE_Log.txt", True, True)
		End Try

	End Sub
End Class
