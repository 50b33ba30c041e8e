' Writes debugging output to disk: raw bytes, a whole stream, a hex window of a reader's bytes,
' plain text lines, and a reflection-based listing of an object's properties. The methods taking a
' folder create it first when it is missing. The log-name helpers stamp names to the second, so
' two calls within the same second produce the same name.
Imports System.IO

Public Class DebugHelper

	Public Shared Sub DumpData(folderName As String, fileName As String, data As Byte())
		If Not Directory.Exists(folderName) Then
			Directory.CreateDirectory(folderName)
		End If

		' WriteAllBytes overwrites any existing file of the same name.
		System.IO.File.WriteAllBytes(Path.Combine(folderName, fileName), data)
	End Sub

	Public Shared Sub DumpStream(folderName As String, fileName As String, st As Stream)

		If Not Directory.Exists(folderName) Then
			Directory.CreateDirectory(folderName)
		End If
		Dim fullName As String = Path.Combine(folderName, fileName)
		' Rewinding first copies the whole stream whatever its current position; the stream must
		' be seekable and is left at its end afterwards.
		st.Seek(0, SeekOrigin.Begin)
		Using outs = New FileStream(fullName, FileMode.Create, FileAccess.Write)
			st.CopyTo(outs)
		End Using
	End Sub

	Public Shared Sub DumpBytes(ByVal br As BinaryReader, ByVal offset As Long, ByVal count As Integer, ByVal outFile As String)
		' The window starts count bytes before offset and spans count + 4 bytes, e.g. offset 100
		' and count 8 read bytes 92 to 103; offset must be at least count, or the seek goes
		' negative.
		br.BaseStream.Seek(offset - count, SeekOrigin.Begin)
		Dim val As String = System.BitConverter.ToString(br.ReadBytes(count + 4)).Replace("-"c, " "c) & ", " & offset
		' AppendText creates the file when missing and adds one line per call.
		Using sw As StreamWriter = IO.File.AppendText(outFile)
			sw.WriteLine(val)
		End Using
	End Sub

	Public Shared Sub AppendText(text As String, filePath As String)
		Using sw As StreamWriter = IO.File.AppendText(filePath)
			sw.WriteLine(text)
		End Using
	End Sub

	Public Shared Function PrintObject(obj As Object) As String
		If obj Is Nothing Then Return "Object is nothing"

		Dim properties = obj.GetType().GetProperties()
		Dim sb As New System.Text.StringBuilder()
		sb.AppendLine($"Object of type {obj.GetType()}:")

		For Each prop In properties
			' Indexers (a list's Item, a string's Chars) need index arguments, so they are skipped.
			If prop.GetIndexParameters().Length > 0 Then Continue For
			' GetValue runs each property getter, so a getter that throws makes the whole call
			' fail.
			sb.AppendLine($"- {prop.Name}: {prop.GetValue(obj, Nothing)}")
		Next

		Return sb.ToString()
	End Function

	Public Shared Function GetLogName(Optional prefix As String = "Debug") As String
		' With the default prefix this gives "Debug.", then the local time as yyyyMMdd-HHmmss,
		' then ".x64.txt".
		Return $"{prefix}.{Date.Now:yyyyMMdd-HHmmss}.x64.txt"
	End Function

	Public Shared Function GetErrorLogName() As String
		Return $"{Date.Now:yyyyMMdd-HHmmss}.txt"
	End Function

	Public Shared Function GetLogFullPath(exportFolder As String, Optional prefix As String = "Debug") As String
		' Nothing and empty strings are rejected before any folder is created.
		If String.IsNullOrEmpty(exportFolder) Then
			Throw New ArgumentException($"{NameOf(exportFolder)} cannot be null or empty.", NameOf(exportFolder))
		End If

		If Not Directory.Exists(exportFolder) Then
			Directory.CreateDirectory(exportFolder)
		End If
		Dim logFileName As String = GetLogName(prefix)
		Return Path.Combine(exportFolder, logFileName)
	End Function

End Class
