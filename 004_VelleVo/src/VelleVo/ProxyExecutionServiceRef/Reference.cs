using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Web.Services;
using System.Web.Services.Protocols;

namespace VelleVo.ProxyExecutionServiceRef
{
    /// <summary>
    /// Client proxy of the execution web service: ExecuteCode runs script code on the server and gives back its table.
    /// Url names the service; Timeout is in milliseconds.
    /// </summary>
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [WebServiceBinding(Name = "ProxyExecutionServicesSoap", Namespace = "http://tempuri.org/")]
    public partial class ProxyExecutionServices : SoapHttpClientProtocol
    {
        public ProxyExecutionServices()
        {
        }

        [SoapDocumentMethod("http://tempuri.org/ExecuteCode", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/",
            Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public DataTable ExecuteCode(DataTable ParaConfig, string Language, string Code, string ConnectionString, int ConnectionType, string Path)
        {
            object[] results = Invoke("ExecuteCode", new object[] { ParaConfig, Language, Code, ConnectionString, ConnectionType, Path });
            return (DataTable)results[0];
        }
    }
}

namespace VelleVo.ProxyExecutionService
{
    /// <summary>The same proxy under the namespace's other spelling.</summary>
    [DesignerCategory("code")]
    public partial class ProxyExecutionServices : VelleVo.ProxyExecutionServiceRef.ProxyExecutionServices
    {
    }
}
