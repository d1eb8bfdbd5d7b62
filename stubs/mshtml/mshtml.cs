// Stand-in for the COM interop assembly Microsoft.mshtml (Internet Explorer's DOM), not on
// NuGet: the one interface PortalCfdi casts a WebBrowser element's DomElement to. Declared as
// the COM interface it is (IHTMLSelectElement, IID 3050F244-98B5-11CF-BB82-00AA00BDCE0B), with
// only the property the code sets; under Mono the WebBrowser gives no COM DOM and the cast
// yields null.
using System.Runtime.InteropServices;

namespace mshtml
{
    [ComImport]
    [Guid("3050F244-98B5-11CF-BB82-00AA00BDCE0B")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IHTMLSelectElement
    {
        [DispId(-2147415092)]
        string value { get; set; }
    }
}
