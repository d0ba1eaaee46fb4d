''' <summary>
''' Holds shared values as public module fields, which any code in the project can read and write by
''' bare name, with no instance needed.
''' </summary>
Module Module1
    ''' <summary>
    ''' In VB.NET the single As String applies to both names, so msgerror and rutaLOG are both
    ''' String.
    ''' </summary>
    Public msgerror, rutaLOG As String
    Public sTextoLOG As String
    Public sautoiniciar As String
    Public surlxml As String
    Public surlusername As String
    Public surlpassword As String
    Public slnxusername As String
    Public slnxpassword As String
    Public lnxuser_id As Int64
    Public lnxuser_display As String
    Public sftpuser As String
    Public sftppassword As String
    Public sftpserver As String
    Public ticketxml_ruta As String
End Module
