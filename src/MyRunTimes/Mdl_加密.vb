Namespace MyRunTimes
    ''' <summary>
    ''' The password that every caller hands to MyDB.OpenDb and to the Jet connection strings of the
    ''' shipped data files (kcsys.mdb, kcdb.mdb, col_order.mdb). The shipped files carry none.
    ''' </summary>
    Module Mdl_加密
        Public ReadOnly Mdb_Pass As String = ""
    End Module
End Namespace
