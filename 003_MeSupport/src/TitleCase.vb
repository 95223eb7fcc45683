''' <summary>
''' Cách dùng: TitleCase.ToTitleCase("Hello, world!")
''' </summary>
Module TitleCase
    Public Function ToTitleCase(value As String) As String
        Return My.Application.Culture.TextInfo.ToTitleCase(value)
    End Function
End Module
