' Declares the SOAP contract of the licensing web service: activating a serial into a licence,
' reading a serial's status as a byte, and sending a passport access code to an e-mail address.
Imports System.ServiceModel

Namespace Services
    ''' <summary>
    ''' The vendor's web service as SoapClient calls it over BasicHttpBinding.
    ''' </summary>
    <ServiceContract()>
    Public Interface IAlreTia

        ''' <summary>
        ''' The language sent with RetrievePassport. It is a separate type from the program's own
        ''' eLanguage and has no Talian member, so callers must map one to the other.
        ''' </summary>
        Enum eLanguage As Byte
            PT_BR
            EN_US
            ES_ES
        End Enum

        <OperationContract()>
        Function Activate(ByVal Authentication As String, ByVal [Serial] As String) As SIC.Administration.AlreTia2014.License

        <OperationContract()>
        Function VerifyStatus(ByVal Authentication As String, ByVal [Serial] As String) As Byte

        <OperationContract()>
        Sub RetrievePassport(ByVal Authentication As String, ByVal Language As eLanguage, ByVal AccessCode As String, ByVal EmailAddress As String)

    End Interface
End Namespace
