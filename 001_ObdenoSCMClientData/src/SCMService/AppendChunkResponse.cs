namespace Obdeno.SCMClient.Data.SCMService {
    using System.ServiceModel;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [MessageContractAttribute(WrapperName="AppendChunkResponse", WrapperNamespace="http://tempuri.org/", IsWrapped=true)]
    public partial class AppendChunkResponse {
        
        public AppendChunkResponse() {
        }
    }
}
