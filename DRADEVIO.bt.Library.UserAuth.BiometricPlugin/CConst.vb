''' <summary>
''' Holds shared string constants: data names for the user, security level, CPU type, IV, user and
''' matching templates, template list and result, plus a registry key path, value name and value
''' string.
''' </summary>
Public Class CConst

    Public Const DN_USER As String = "UserName"
    Public Const DN_SECURITY As String = "SecurityLevel"
    Public Const DN_CPU As String = "CpuType"
    Public Const DN_IV As String = "IV"
    Public Const DN_USERTEMPLATE As String = "UserTemplate"
    Public Const DN_MATCHINGTEMPLATE As String = "MatchingTemplate"
    Public Const DN_REGISTEREDTEMPLATELIST As String = "TemplateList"
    Public Const DN_RESULT As String = "Result"

    Public Const DN_REG_KEY As String = "SOFTWARE\KONICA MINOLTA\PSDAV2"
    Public Const DN_REG_KEY_NAME As String = "AU101_Test"
    Public Const DN_REG_KEY_VALUE As String = "Off"

End Class
