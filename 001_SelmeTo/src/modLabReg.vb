''' <summary>
''' Holds registry key paths; the service key is built from the base key.
''' </summary>
Friend Module modLabReg

    Public EvvaLinBaseRegKey As String = "SOFTWARE\EvvaLin\"
    Public EvvaLinSvcBaseRegKey As String = EvvaLinBaseRegKey & "Service\"
End Module
