''' <summary>
''' Holds public variables that any code can read or write, with no logic of its own: user, SFTP and
''' URL credentials, upload path and file fields, a button id and date, subject and flag values.
''' </summary>
Module modlordaro
    Public LnxUserId As Long
    Public lnxuser_display As String
    Public sftpuser As String
    ''' <summary>
    ''' Unassigned String fields are Nothing, not empty.
    ''' </summary>
    Public sftppassword As String
    Public sftpserver As String
    Public UrlXml As String
    Public surlusername As String
    Public surlpassword As String
    Public slnxusername As String
    Public slnxpassword As String
    Public LNX_ruta_fichero_subir As String
    Public temp_nombreftp As String
    Public fichero_descripcion As String
    Public fichero_idpropietario As String
    Public fichero_loc_module As String
    Public fichero_loc_idlinea0 As String
    Public fichero_loc_idlinea1 As String
    Public fichero_loc_idlinea2 As String
    Public fichero_loc_display As String
    Public fichero_loc_publico As String
    Public fichero_loc_idcat As String

    Public nidboton As Long

    Public varFecha As String
    Public varAsunto As String
    ''' <summary>
    ''' A Byte holds 0 to 255 and starts at 0.
    ''' </summary>
    Public varlisto As Byte
End Module
