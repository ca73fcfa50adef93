' Stand-in for the ADODB (ActiveX Data Objects) COM library, which this machine lacks.
' MAXutilities.GetDataSetMSaccess declares a Recordset and uses none of its members.
Namespace Global.ADODB
    Friend Class Recordset
    End Class
End Namespace
