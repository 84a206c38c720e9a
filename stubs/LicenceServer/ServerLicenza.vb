' Stand-in for the licence activation server (the SOAP 1.1 service behind DalleTor.ServiceSoap that
' RegistrazioneWindow calls through ServiceSoapClient). It listens on this machine only (localhost) and
' always refuses: whatever it is sent, it answers the AttivazioneLicenza response "ERRORE: Codice errato".
' Use: dotnet run --project stubs/LicenceServer -- [porta] [percorso]   (defaults 8731 /Service.asmx,
' matching the default DalleTorServiceUrl http://localhost:8731/Service.asmx). Ctrl+C stops it.
Imports System.IO
Imports System.Net
Imports System.Text

Module ServerLicenza

    Private Const NamespaceServizio As String = "http://mobius.dalletor.it/"
    Private Const NamespaceSoap As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const Rifiuto As String = "ERRORE: Codice errato"

    ''' <summary>
    ''' Avvia l'ascolto su http://localhost:porta/percorso e risponde a ogni richiesta con il rifiuto.
    ''' </summary>
    ''' <param name="args">Porta (predefinita 8731) e percorso (predefinito /Service.asmx).</param>
    Sub Main(ByVal args As String())
        Dim porta As Integer = If(args.Length > 0, CInt(args(0)), 8731)
        Dim percorso As String = If(args.Length > 1, args(1), "/Service.asmx").Trim("/"c)

        Dim ascoltatore As New HttpListener()
        ascoltatore.Prefixes.Add("http://localhost:" & porta & "/" & percorso & "/")
        ascoltatore.Start()

        AddHandler Console.CancelKeyPress, Sub(sender, e)
                                               e.Cancel = True
                                               ascoltatore.Stop()
                                           End Sub

        Console.WriteLine("Server licenze (rifiuta sempre) in ascolto su http://localhost:{0}/{1} - Ctrl+C per fermarlo", porta, percorso)

        Do While ascoltatore.IsListening
            Dim contesto As HttpListenerContext
            Try
                contesto = ascoltatore.GetContext()
            Catch ex As HttpListenerException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            Catch ex As InvalidOperationException
                Exit Do
            End Try
            Rispondi(contesto)
        Loop

        ascoltatore.Close()
    End Sub

    ''' <summary>
    ''' Legge la richiesta e invia la risposta SOAP di AttivazioneLicenza con il rifiuto.
    ''' </summary>
    Private Sub Rispondi(ByVal contesto As HttpListenerContext)
        Using lettore As New StreamReader(contesto.Request.InputStream)
            lettore.ReadToEnd()
        End Using

        Dim soap As XNamespace = NamespaceSoap
        Dim servizio As XNamespace = NamespaceServizio
        Dim busta As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
            New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", NamespaceSoap),
                New XElement(soap + "Body",
                    New XElement(servizio + "AttivazioneLicenzaResponse",
                        New XElement(servizio + "AttivazioneLicenzaResult", Rifiuto)))))

        Dim contenuto As Byte() = New UTF8Encoding(False).GetBytes(busta.Declaration.ToString() & busta.ToString(SaveOptions.DisableFormatting))
        contesto.Response.StatusCode = 200
        contesto.Response.ContentType = "text/xml; charset=utf-8"
        contesto.Response.ContentLength64 = contenuto.Length
        contesto.Response.OutputStream.Write(contenuto, 0, contenuto.Length)
        contesto.Response.Close()
        Console.WriteLine("{0:HH:mm:ss} {1} {2}: {3}", Now, contesto.Request.HttpMethod, contesto.Request.Url.AbsolutePath, Rifiuto)
    End Sub

End Module
