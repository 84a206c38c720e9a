Imports System.Configuration
Imports System.ServiceModel

Namespace DalleTor

#Region "Messaggi"

    ''' <summary>
    ''' Richiesta SOAP 1.1 di AttivazioneLicenza: l'elemento AttivazioneLicenza del namespace del servizio
    ''' con il codice di attivazione e il nome del computer. Il contratto non dà i nomi dei due elementi.
    ''' </summary>
    <MessageContract(IsWrapped:=True, WrapperName:="AttivazioneLicenza", WrapperNamespace:="http://mobius.dalletor.it/")> _
    Public Class AttivazioneLicenzaRequest

        ''' <summary>Codice di attivazione inserito dall'utente.</summary>
        <MessageBodyMember(Namespace:="http://mobius.dalletor.it/", Order:=0)> _
        Public codice As String

        ''' <summary>Nome del computer da attivare.</summary>
        <MessageBodyMember(Namespace:="http://mobius.dalletor.it/", Order:=1)> _
        Public nomeMacchina As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal codice As String, ByVal nomeMacchina As String)
            Me.codice = codice
            Me.nomeMacchina = nomeMacchina
        End Sub

    End Class

    ''' <summary>
    ''' Risposta SOAP 1.1 di AttivazioneLicenza: "0" se il codice è stato accettato, altrimenti il messaggio
    ''' di errore del server.
    ''' </summary>
    <MessageContract(IsWrapped:=True, WrapperName:="AttivazioneLicenzaResponse", WrapperNamespace:="http://mobius.dalletor.it/")> _
    Public Class AttivazioneLicenzaResponse

        ''' <summary>Esito dell'attivazione.</summary>
        <MessageBodyMember(Namespace:="http://mobius.dalletor.it/", Order:=0)> _
        Public AttivazioneLicenzaResult As String

    End Class

#End Region

#Region "Client"

    ''' <summary>
    ''' Client del servizio di attivazione della licenza (BasicHttpBinding, SOAP 1.1). L'indirizzo del
    ''' servizio è l'impostazione DalleTorServiceUrl di appSettings nel file di configurazione del programma.
    ''' </summary>
    Public Class ServiceSoapClient
        Inherits ClientBase(Of ServiceSoap)
        Implements ServiceSoap

        ''' <summary>
        ''' Crea il client verso l'indirizzo letto dalla configurazione.
        ''' </summary>
        Public Sub New()
            MyBase.New(New BasicHttpBinding(), New EndpointAddress(ConfigurationManager.AppSettings("DalleTorServiceUrl")))
        End Sub

        Private Function ServiceSoap_AttivazioneLicenza(ByVal request As AttivazioneLicenzaRequest) As AttivazioneLicenzaResponse Implements ServiceSoap.AttivazioneLicenza
            Return MyBase.Channel.AttivazioneLicenza(request)
        End Function

        ''' <summary>
        ''' Chiede al server l'attivazione del codice per il computer indicato.
        ''' </summary>
        ''' <param name="codice">Codice di attivazione.</param>
        ''' <param name="nomeMacchina">Nome del computer.</param>
        ''' <returns>La risposta del server ("0" oppure il messaggio di errore).</returns>
        Public Function AttivazioneLicenza(ByVal codice As String, ByVal nomeMacchina As String) As String
            Return CType(Me, ServiceSoap).AttivazioneLicenza(New AttivazioneLicenzaRequest(codice, nomeMacchina)).AttivazioneLicenzaResult
        End Function

    End Class

#End Region

End Namespace
