Imports System.ServiceModel

Namespace Services
Public Class SoapClient
    Implements IAlreTia

#Region "Propriedades"
    ''' <summary>
    ''' Channel proxy created once in the constructor; every public method forwards its call through
    ''' it.
    ''' </summary>
    Private Service As IAlreTia
#End Region

#Region "Construtores"
    Sub New(ByVal URI As String)
        Dim addr As New EndpointAddress(URI)
        ' Basic HTTP binding with security mode None, so the URI is expected to use the http
        ' scheme.
        Dim bind As New BasicHttpBinding(BasicHttpSecurityMode.None)
        Dim cf As New ChannelFactory(Of IAlreTia)(bind, addr)
        ' The channel is opened lazily on the first call and reused by all later calls.
        Service = cf.CreateChannel
    End Sub
#End Region

#Region "Métodos Públicos"
#Region "Activate"
	Public Function Activate(ByVal Authentication As String, ByVal [Serial] As String) As SIC.Administration.AlreTia2014.License Implements IAlreTia.Activate
		Dim License As SIC.Administration.AlreTia2014.License

		License = Me.Service.Activate(Authentication, Serial)
		' An empty license key from the service is turned into an exception carrying the localized
		' expired-key message.
		If License.Key = String.Empty Then Throw New Exception(My.Resources.Strings.CHAVE_EXPIROU)

		Return License
	End Function
#End Region

#Region "VerifyStatus"
	Public Function VerifyStatus(ByVal Authentication As String, ByVal [Serial] As String) As Byte Implements IAlreTia.VerifyStatus
		' The status byte is passed through unchanged.
		Return Me.Service.VerifyStatus(Authentication, Serial)
    End Function
#End Region
#End Region

#Region "RetrievePassport"
    Public Sub RetrievePassport(ByVal Authentication As String, ByVal Language As IAlreTia.eLanguage, ByVal AccessCode As String, ByVal EmailAddress As String) Implements IAlreTia.RetrievePassport
        ' Forwarded as is, with no result to check.
        Me.Service.RetrievePassport(Authentication, Language, AccessCode, EmailAddress)
    End Sub
#End Region
End Class
End Namespace
