Module SystemCmds
    ''' <summary>
    ''' The text with its %NAME% variables expanded.
    ''' </summary>
    Public Function ExpandEnvironment(ByVal Text As String) As String
        Return Environment.ExpandEnvironmentVariables(Text)
    End Function
End Module
