' Stand-in for the CONTPAQi Comercial SDK wrapper module REQUISICIONES.SDKCommer (the real one declares the
' Windows DLL functions of the accounting program, which is not rebuilt here). Sessions and the open company
' are kept in memory; every posted document and movement, and each deleted document, is appended as a
' tab-separated line to a journal a person can check: AppSettings("ContpaqiJournal"), or the
' REQUIS_CONTPAQI_JOURNAL environment variable, or $HOME/contpaqi/journal.tsv. Functions return 0 on success;
' the few errors are the ones the callers imply.
Imports System.Configuration
Imports System.Globalization
Imports System.IO

Namespace REQUISICIONES
    Public Module SDKCommer
        ''' <summary>Only the fields the program sets (the real structure has more).</summary>
        Public Structure tDocumento
            Public aFolio As Double
            Public aNumMoneda As Integer
            Public aTipoCambio As Double
            Public aCodConcepto As String
            Public aSerie As String
            Public aFecha As String
            Public aCodigoCteProv As String
        End Structure

        Public Structure tMovimiento
            Public aUnidades As Double
            Public aPrecio As Double
            Public aCodProdSer As String
            Public aCodAlmacen As String
        End Structure

        Private Const ErrNoSystem = 1, ErrNoSession = 2, ErrNoCompany = 3, ErrNoDocument = 4, ErrNoPrice = 5
        Private sistema As String, usuario As String, empresa As String
        Private lastId As Integer, actual As Integer
        Private ReadOnly documentos As New HashSet(Of Integer)

        ''' <summary>The real module calls kernel32 to move to the SDK folder; here nothing changes.</summary>
        Public Function SetCurrentDirectory(lpPathName As String) As Integer
            Return 1
        End Function

        Public Sub fInicioSesionSDK(aUsuario As String, aContrasenia As String)
            usuario = aUsuario
        End Sub

        Public Function fSetNombrePAQ(aSistema As String) As Integer
            If String.IsNullOrWhiteSpace(aSistema) Then Return ErrNoSystem
            sistema = aSistema
            Return 0
        End Function

        Public Sub fInicioSesionSDKCONTPAQi(aUsuario As String, aContrasenia As String)
            If String.IsNullOrEmpty(usuario) Then usuario = aUsuario
        End Sub

        Public Function fAbreEmpresa(aDirectorioEmpresa As String) As Integer
            If sistema Is Nothing Then Return ErrNoSession
            empresa = aDirectorioEmpresa
            Return 0
        End Function

        Public Sub fTerminaSDK()
            sistema = Nothing : usuario = Nothing : empresa = Nothing
            documentos.Clear()
        End Sub

        ''' <summary>Posts a document in the open company; its new id is handed back in aIdDocumento.</summary>
        Public Function fAltaDocumento(ByRef aIdDocumento As Integer, ByRef aDocumento As tDocumento) As Integer
            If empresa Is Nothing Then Return ErrNoCompany
            lastId += 1
            aIdDocumento = lastId
            documentos.Add(lastId)
            With aDocumento
                Journal("DOC", aIdDocumento, .aCodConcepto, .aSerie, .aFolio, .aFecha, .aCodigoCteProv, .aNumMoneda, .aTipoCambio, empresa)
            End With
            Return 0
        End Function

        ''' <summary>Adds a movement to a posted document. A price of zero is refused, as in the real SDK.</summary>
        Public Function fAltaMovimiento(aIdDocumento As Integer, ByRef aIdMovimiento As Integer, ByRef aMovimiento As tMovimiento) As Integer
            If empresa Is Nothing Then Return ErrNoCompany
            If Not documentos.Contains(aIdDocumento) Then Return ErrNoDocument
            If aMovimiento.aPrecio = 0 Then Return ErrNoPrice
            lastId += 1
            aIdMovimiento = lastId
            With aMovimiento
                Journal("MOV", aIdDocumento, aIdMovimiento, .aCodProdSer, .aUnidades, .aCodAlmacen, .aPrecio)
            End With
            Return 0
        End Function

        ''' <summary>Makes a posted document the current one (the record fBorraDocumento acts on).</summary>
        Public Function fBuscarIdDocumento(aIdDocumento As Integer) As Integer
            If empresa Is Nothing Then Return ErrNoCompany
            If Not documentos.Contains(aIdDocumento) Then Return ErrNoDocument
            actual = aIdDocumento
            Return 0
        End Function

        ''' <summary>Deletes the current document with its movements.</summary>
        Public Function fBorraDocumento() As Integer
            If empresa Is Nothing Then Return ErrNoCompany
            If Not documentos.Remove(actual) Then Return ErrNoDocument
            Journal("DEL", actual)
            actual = 0
            Return 0
        End Function

        Public Function rError(iError As Integer) As String
            Select Case iError
                Case 0 : Return ""
                Case ErrNoSystem : Return "Error 1: nombre de sistema no válido. "
                Case ErrNoSession : Return "Error 2: no hay sesión del SDK iniciada. "
                Case ErrNoCompany : Return "Error 3: no hay empresa abierta. "
                Case ErrNoDocument : Return "Error 4: el documento no existe. "
                Case ErrNoPrice : Return "Error 5: el precio del movimiento no puede ser cero. "
            End Select
            Return $"Error {iError}. "
        End Function

        Private Sub Journal(ParamArray fields As Object())
            Dim path = ConfigurationManager.AppSettings("ContpaqiJournal")
            If String.IsNullOrEmpty(path) Then path = Environment.GetEnvironmentVariable("REQUIS_CONTPAQI_JOURNAL")
            If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "contpaqi", "journal.tsv")
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            If Not File.Exists(path) Then
                File.WriteAllText(path, "# hora  DOC  id  concepto  serie  folio  fecha  cliente/proveedor  moneda  tipo de cambio  empresa" & Environment.NewLine &
                                        "# hora  MOV  id documento  id movimiento  producto  unidades  almacén  precio" & Environment.NewLine &
                                        "# hora  DEL  id documento (borrado con sus movimientos)" & Environment.NewLine)
            End If
            Dim line = Date.Now.ToString("s") & vbTab & String.Join(vbTab, fields.Select(Function(f) Convert.ToString(f, CultureInfo.InvariantCulture)?.Replace(vbTab, " ")))
            File.AppendAllText(path, line & Environment.NewLine)
        End Sub
    End Module
End Namespace
