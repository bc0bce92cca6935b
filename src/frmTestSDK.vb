''' <summary>
''' Test form whose button connects to the commercial SDK using a fixed install folder and company
''' path, shows the resulting text, and then ends the SDK session. Button1_Click runs the connection
''' step first and the close step last.
''' </summary>
Public Class frmTestSDK
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The message is shown whether or not the connection succeeded, and cerrarSesion runs in
        ' either case.
        Dim respuesta = ConexionComercial("C:\Program Files (x86)\Compac\COMERCIAL", "C:\Compac\Empresas\adRENVEMEX_2023")

        MessageBox.Show(respuesta)
        cerrarSesion("CONTPAQ I COMERCIAL")
    End Sub

    ''' <summary>
    ''' Returns "CONEXION ESTABLECIDA" only when fSetNombrePAQ and fAbreEmpresa both return 0;
    ''' otherwise the SDK's error text or an exception message.
    ''' </summary>
    Function ConexionComercial(ruta As String, empresa As String)
        Dim resultado = ""
        Try
            ' The working directory is switched to the install path before any login call and is
            ' not restored afterward.
            REQUISICIONES.SDKCommer.SetCurrentDirectory(ruta)
            Dim resultadoInt As Integer
            Dim user = "SUPERVISOR"
            Dim password = "<SDK_PASSWORD>"

            REQUISICIONES.SDKCommer.fInicioSesionSDK(user, password)
            ' The password variable is reused to carry the system name passed to fSetNombrePAQ.
            password = "CONTPAQ I COMERCIAL"
            resultadoInt = REQUISICIONES.SDKCommer.fSetNombrePAQ(password)
            If resultadoInt <> 0 Then
                ' Non-zero codes are turned into text by rError, while the return values of both
                ' login calls are ignored.
                resultado = REQUISICIONES.SDKCommer.rError(resultadoInt)
            Else
                ' The variables are reused again: "SUPERVISOR" and an empty string become the two
                ' arguments of fInicioSesionSDKCONTPAQi.
                password = "SUPERVISOR"
                user = ""
                REQUISICIONES.SDKCommer.fInicioSesionSDKCONTPAQi(password, user)
                resultadoInt = REQUISICIONES.SDKCommer.fAbreEmpresa(empresa)
                If resultadoInt <> 0 Then
                    resultado = REQUISICIONES.SDKCommer.rError(resultadoInt)
                Else
                    resultado = "CONEXION ESTABLECIDA"
                End If
            End If
        Catch ex As Exception
            ' An exception becomes the returned text, so the caller always gets a string.
            resultado = ex.Message
        End Try
        Return resultado
    End Function

    Function cerrarSesion(sistemas As String)
        Dim resultado = ""

        ' Both branches call fTerminaSDK and return "CONEXION CERRADA", so the argument does not
        ' change the outcome.
        If (sistemas <> "CONTPAQ I COMERCIAL") Then
            REQUISICIONES.SDKCommer.fTerminaSDK()

            resultado = "CONEXION CERRADA"
        Else
            REQUISICIONES.SDKCommer.fTerminaSDK()
            resultado = "CONEXION CERRADA"
        End If
        Return resultado
    End Function
End Class
