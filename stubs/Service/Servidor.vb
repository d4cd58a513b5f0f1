' Stand-in for the vendor's web service, which can't be had: it hosts the IAlreTia contract on
' this machine with Mono's WCF (BasicHttpBinding, no security). Activate and VerifyStatus
' refuse; RetrievePassport delivers the access code by writing the e-mail into a mail folder.
'
'   mono AlreTia.Service.exe [address] [mail folder]
'   defaults: http://localhost:8731/AlreTia and ./mail
Imports System.ServiceModel

Namespace Services

    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single)>
    Public Class Servidor
        Implements IAlreTia

        Private MailFolder As String

        Public Sub New(ByVal MailFolder As String)
            Me.MailFolder = MailFolder
        End Sub

        Public Function Activate(ByVal Authentication As String, ByVal [Serial] As String) As SIC.Administration.AlreTia2014.License Implements IAlreTia.Activate
            Return New SIC.Administration.AlreTia2014.License
        End Function

        Public Function VerifyStatus(ByVal Authentication As String, ByVal [Serial] As String) As Byte Implements IAlreTia.VerifyStatus
            Return 0
        End Function

        Public Sub RetrievePassport(ByVal Authentication As String, ByVal Language As IAlreTia.eLanguage, ByVal AccessCode As String, ByVal EmailAddress As String) Implements IAlreTia.RetrievePassport
            Dim Texto As String
            Select Case Language
                Case IAlreTia.eLanguage.EN_US
                    Texto = "Subject: AlreTia - access code" & vbLf & vbLf & "Your access code is: "
                Case IAlreTia.eLanguage.ES_ES
                    Texto = "Subject: AlreTia - código de acceso" & vbLf & vbLf & "Su código de acceso es: "
                Case Else
                    Texto = "Subject: AlreTia - código de acesso" & vbLf & vbLf & "Seu código de acesso é: "
            End Select
            IO.Directory.CreateDirectory(MailFolder)
            IO.File.WriteAllText(IO.Path.Combine(MailFolder, Now.ToString("yyyyMMdd-HHmmss") & "-" & EmailAddress & ".txt"), _
                                 "To: " & EmailAddress & vbLf & Texto & AccessCode & vbLf)
        End Sub

        Public Shared Sub Main(ByVal Args() As String)
            Dim Address As String = If(Args.Length > 0, Args(0), "http://localhost:8731/AlreTia")
            Dim Folder As String = IO.Path.GetFullPath(If(Args.Length > 1, Args(1), "mail"))
            Dim Host As New ServiceHost(New Servidor(Folder), New Uri(Address))
            Host.AddServiceEndpoint(GetType(IAlreTia), New BasicHttpBinding(BasicHttpSecurityMode.None), "")
            Host.Open()
            Console.WriteLine("AlreTia service stand-in at " & Address & ", mail in " & Folder)
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Sub

    End Class

End Namespace
