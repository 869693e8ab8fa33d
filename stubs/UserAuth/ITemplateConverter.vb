''' <summary>
''' Stand-in for the host library's interface, which the host program calls to convert templates
''' between PPC and x86 form. Only the members that the plug-in implements.
''' </summary>
Public Interface ITemplateConverter
    Function init() As Boolean
    Function ConvertPPCtoX86(ByVal source As String) As String
    Function ConvertX86toPPC(ByVal source As String) As String
    Sub Dispose()
End Interface
