Imports IxreLio.Classroom_Activity

Partial Public Class Remote_Credential_Access_Info
End Class
