// Stand-in for the licence web service (/LisansWcf.svc): listens on 127.0.0.1 only and answers every
// SOAP call with a fault, so the licensing library always takes its error paths. It never hands out a licence.
using System.Net;
using System.Text;

int port = 18733;
for (int i = 0; i < args.Length - 1; i++)
    if (args[i] == "--port") port = int.Parse(args[i + 1]);

var listener = new HttpListener();
listener.Prefixes.Add($"http://127.0.0.1:{port}/");
listener.Start();
Console.WriteLine($"LisansServer listening on 127.0.0.1:{port}");

const string fault =
    "<s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\"><s:Body><s:Fault>" +
    "<faultcode>s:Client</faultcode><faultstring xml:lang=\"tr-TR\">Lisans reddedildi.</faultstring>" +
    "</s:Fault></s:Body></s:Envelope>";
byte[] body = Encoding.UTF8.GetBytes(fault);

while (true)
{
    var context = await listener.GetContextAsync();
    _ = Task.Run(() =>
    {
        using var response = context.Response;
        using (var input = context.Request.InputStream) input.CopyTo(Stream.Null);
        if (!context.Request.Url!.AbsolutePath.Equals("/LisansWcf.svc", StringComparison.OrdinalIgnoreCase))
        {
            response.StatusCode = 404;
            return;
        }
        response.StatusCode = 500;
        response.ContentType = "text/xml; charset=utf-8";
        response.ContentLength64 = body.Length;
        response.OutputStream.Write(body);
    });
}
