' Holds shared web addresses for a user list, image viewing and image upload; init_softid picks
' the two image addresses from Class_ocean.SOFTID, so call it before reading them.
Namespace ASHX
Module mdl_ashx
    ''' <summary>
    ''' init_softid never changes this address.
    ''' </summary>
    Public LOA_Str_userlist As String = "https://www.vendor-portal.example/xcx/userlist.ashx"
    Public LOA_Str_IMGlist_url_look_first As String = "https://www.vendor-portal.example/xcx_img/"
    Public LOA_Str_IMGlist_url_upload As String = "https://www.vendor-portal.example/xcx/wximg.ashx"
    Public Sub init_softid()
        Dim LOA_Str_softid As String = Class_ocean.SOFTID
        ' Only "lcj" switches hosts and puts the ID into the viewing path; any other value
        ' restores the defaults.
        Select Case LOA_Str_softid
            Case "lcj"
                LOA_Str_IMGlist_url_look_first = "https://www.client-site.example/img_" & Class_ocean.SOFTID & "/"
                LOA_Str_IMGlist_url_upload = "https://www.client-site.example/sjbxcx/wximg.ashx"
            Case Else
                LOA_Str_IMGlist_url_look_first = "https://www.vendor-portal.example/xcx_img/"
                LOA_Str_IMGlist_url_upload = "https://www.vendor-portal.example/xcx/wximg.ashx"
        End Select

    End Sub


End Module
End Namespace
