''' <summary>The logged-in user's row (Tables(0).Rows(0)), filled by Loginfrm; screens read its permission columns.</summary>
Public Module ModelUser
    Public ds_userinfo As DataSet
End Module
