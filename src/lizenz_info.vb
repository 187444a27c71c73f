''' <summary>
''' Empty class; it declares no members, fields or behavior.
''' </summary>
Public Class lizenz_info

End Class
