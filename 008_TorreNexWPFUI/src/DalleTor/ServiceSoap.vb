' Declares the WCF service contract that a client proxy uses to call the single SOAP operation
' AttivazioneLicenza, exchanging typed request and response message objects.
Imports System.ServiceModel

Namespace DalleTor

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     ServiceContract(Namespace:="http://mobius.dalletor.it/", ConfigurationName:="DalleTor.ServiceSoap")> _
    Public Interface ServiceSoap

        ''' <summary>
        ''' ReplyAction "*" makes WCF accept a reply carrying any action header.
        ''' </summary>
        <OperationContract(Action:="http://mobius.dalletor.it/AttivazioneLicenza", ReplyAction:="*")> _
        Function AttivazioneLicenza(ByVal request As TorreNex.WPFUI.DalleTor.AttivazioneLicenzaRequest) As TorreNex.WPFUI.DalleTor.AttivazioneLicenzaResponse

    End Interface

End Namespace
