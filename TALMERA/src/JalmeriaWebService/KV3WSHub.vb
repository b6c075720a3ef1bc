Option Strict On
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace JalmeriaWebService

    ''' <summary>
    ''' The SOAP client of the pattern library web service; its address is the setting
    ''' TALMERA_JalmeriaWebService_KV3WSHub.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="KV3WSHubSoap", [Namespace]:="http://www.patternlibrary.example/")>
    Partial Public Class KV3WSHub
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Public Sub New()
            MyBase.New()
            ' The endpoint comes from application settings when the client is constructed, so a
            ' changed setting only affects clients created afterwards. Url can still be reassigned
            ' on each instance.
            Me.Url = Global.TALMERA.My.MySettings.Default.TALMERA_JalmeriaWebService_KV3WSHub
        End Sub

        <SoapDocumentMethodAttribute("http://www.patternlibrary.example/PatternCategories", RequestNamespace:="http://www.patternlibrary.example/", ResponseNamespace:="http://www.patternlibrary.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function PatternCategories() As PatternCategory()
            ' New Object(-1) {} is an empty argument array, since this operation takes no
            ' parameters. Invoke returns the response's output values, with the return value
            ' first.
            Dim results() As Object = Me.Invoke("PatternCategories", New Object(-1) {})
            Return CType(results(0), PatternCategory())
        End Function

        <SoapDocumentMethodAttribute("http://www.patternlibrary.example/Patterns", RequestNamespace:="http://www.patternlibrary.example/", ResponseNamespace:="http://www.patternlibrary.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function Patterns(ByVal categoryID As Integer) As Pattern()
            ' Arguments are matched to the method's parameters by position, so this array must
            ' follow the signature order.
            Dim results() As Object = Me.Invoke("Patterns", New Object() {categoryID})
            ' The return value sits at index 0, and the cast relies on the serializer having
            ' already built a Pattern array.
            Return CType(results(0), Pattern())
        End Function

    End Class

End Namespace
