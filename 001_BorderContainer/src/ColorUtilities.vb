''' <summary>
''' Turns the colour strings that the detail classes hold, "R, G, B" with or without spaces after
''' the commas, into a Color.
''' </summary>
Public Module ColorUtilities

    Public Function GetColor(ByVal text As String) As Color
        Dim parts() As String = text.Split(","c)
        Return Color.FromArgb(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)))
    End Function

End Module
