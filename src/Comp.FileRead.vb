' Loads a competition file and also renders a string-to-date dictionary as text. ReadComp460x
' clears prior state, reads the first line as the competition ID, passes each remaining line to
' ProcessLine, then calls AdditionalPostConfiguration with that ID.
Partial Public NotInheritable Class Comp

	Public Shared Function SaveDictionary(myVarName As String, myDictionary As Dictionary(Of String, Date)) As String

		Dim s As String = Nothing
		' Puts CRLF only between entries, so two pairs give two lines with no trailing break.
		Dim first As Boolean = True
		For Each keyValuePair As KeyValuePair(Of String, Date) In myDictionary
			If first Then
				first = False
			Else
				s = s & vbCrLf
			End If
			s = s & myVarName & ", Key=" & keyValuePair.Key & ", Value=" & keyValuePair.Value.ToString()
		Next
		' Covers an empty dictionary, where the loop never assigns.
		If String.IsNullOrEmpty(s) Then s = "Not Initialized, The Dictionary <" & myVarName & "> has not yet been Initialized"
		Return s
	End Function

	Public Shared Sub ReadComp460x(ByVal fileToRead As String)
		ClearComp460x()
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim lines As List(Of String) = System.IO.File.ReadAllLines(fileToRead).ToList
			' A non-numeric first line or an empty file throws here, and the outer Catch then ends
			' the load and hands the error to the caller.
			Dim CurrentCompetitonID As Integer = lines(0)
			lines.RemoveAt(0)
			For Each line As String In lines
				' A bad line is skipped so the remaining lines still load.
				Try
					ProcessLine(line)
				Catch ex As Exception
					If tpAutoTest Then
						MsgBox("Could not read this line from the Competition file:" & vbCrLf & vbCrLf &
						   "<" & line & ">")
						MsgBox(ex.Message)
					End If
				End Try
			Next
			AdditionalPostConfiguration(CurrentCompetitonID)
		Catch ex As Exception
			' In auto-test mode the failure is only reported, so the caller never sees the
			' exception.
			If tpAutoTest Then MsgBox("Reading of 460 Failed!") : Exit Sub
			Throw
		End Try
		sw.Stop()
	End Sub

End Class
