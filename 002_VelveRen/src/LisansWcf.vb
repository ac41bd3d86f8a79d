''' <summary>Lisans web servisinin (http://ip:port/LisansWcf.svc) SOAP istemcisi.</summary>
<WebServiceBinding(Name:="BasicHttpBinding_ILisansWcf", Namespace:=LisansWcf.Ns)>
Friend Class LisansWcf
    Inherits SoapHttpClientProtocol

    ''' <summary>
    ''' Used in every SOAPAction and as the request and response namespace, so it must match the
    ''' service contract's namespace.
    ''' </summary>
    Friend Const Ns As String = "http://tempuri.org/"

    ''' <summary>
    ''' The SOAPAction is Ns &amp; ILisansWcf/LisansAlXml. Literal and Wrapped send sifre and serino
    ''' as child elements of a LisansAlXml element.
    ''' </summary>
    <SoapDocumentMethod(Ns & "ILisansWcf/LisansAlXml", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function LisansAlXml(sifre As String, serino As String) As String
        ' Invoke returns the response parts as an Object array. Element 0 is the return value,
        ' which is converted to String implicitly.
        Return Invoke("LisansAlXml", New Object() {sifre, serino})(0)
    End Function

    ''' <summary>
    ''' Same pattern as LisansAlXml, sending an XML string in place of a serial number.
    ''' </summary>
    <SoapDocumentMethod(Ns & "ILisansWcf/LisansVerXml", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function LisansVerXml(sifre As String, xml As String) As String
        Return Invoke("LisansVerXml", New Object() {sifre, xml})(0)
    End Function

    ''' <summary>
    ''' Same pattern again: the action name and wrapper element are BayiXml, and the parameter is
    ''' bayikodu.
    ''' </summary>
    <SoapDocumentMethod(Ns & "ILisansWcf/BayiXml", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function BayiXml(sifre As String, bayikodu As String) As String
        Return Invoke("BayiXml", New Object() {sifre, bayikodu})(0)
    End Function

    <SoapDocumentMethod(Ns & "ILisansWcf/FirmaXml", RequestNamespace:=Ns, ResponseNamespace:=Ns, Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
    Public Function FirmaXml(sifre As String, vergino As String) As String
        Return Invoke("FirmaXml", New Object() {sifre, vergino})(0)
    End Function

End Class
