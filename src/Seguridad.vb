Option Compare Text

''' <summary>
''' Reversible encoding of the FTP password kept in config.con_pass: texto in, encripta() leaves
''' rencripta, desencripta() leaves rdesencripta.
''' </summary>
Public Class Seguridad
    Public texto As String = ""
    Public rencripta As String = ""
    Public rdesencripta As String = ""

    Public Sub encripta()
        rencripta = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(StrReverse(texto)))
    End Sub

    Public Sub desencripta()
        rdesencripta = StrReverse(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(texto)))
    End Sub
End Class
