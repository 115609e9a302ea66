''' <summary>
''' Plain holder for one button entry's name and path, which the settings parser fills in.
''' </summary>
Public Class SX_ButtonItem
    Public d_name As String = ""
    Public d_pfad As String = ""
End Class
