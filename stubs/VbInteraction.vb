''' <summary>
''' Stand-in for MsgBox and InputBox of the Visual Basic run-time (Microsoft.VisualBasic.Interaction),
''' which the program's code reaches through these members of its own namespace first. Under Mono a
''' lone carriage return (vbCr) breaks no line in their boxes, so it is turned into a line break
''' (vbCrLf) before the text is handed on. Mono's InputBox also sizes its prompt, 260 px wide, by the
''' line breaks alone, so the prompt's lines are broken where that width wraps them.
''' </summary>
Public Module VbInteraction

    Public Function MsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing) As MsgBoxResult
        If TypeOf Prompt Is String Then Prompt = LineBreaks(Prompt)
        Return Interaction.MsgBox(Prompt, Buttons, Title)
    End Function

    Public Function InputBox(ByVal Prompt As String, Optional ByVal Title As String = "", Optional ByVal DefaultResponse As String = "", Optional ByVal XPos As Integer = -1, Optional ByVal YPos As Integer = -1) As String
        Dim lines As New List(Of String)
        For Each line In LineBreaks(Prompt).Split({vbCrLf}, StringSplitOptions.None)
            Dim words = line.Split(" "c), shown = words(0)
            For i = 1 To words.Length - 1
                If TextRenderer.MeasureText(shown & " " & words(i), Control.DefaultFont).Width > 260 Then lines.Add(shown) : shown = words(i) Else shown &= " " & words(i)
            Next
            lines.Add(shown)
        Next
        Return Interaction.InputBox(String.Join(vbCrLf, lines), Title, DefaultResponse, XPos, YPos)
    End Function

    ''' <summary>Turns every carriage return, lone or followed by a line feed, into vbCrLf.</summary>
    Public Function LineBreaks(ByVal text As String) As String
        Return Replace(Replace(text, vbCrLf, vbCr), vbCr, vbCrLf)
    End Function

End Module
