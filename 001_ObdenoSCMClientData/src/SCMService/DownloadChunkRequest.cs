namespace Obdeno.SCMClient.Data.SCMService {
    using System.ServiceModel;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [MessageContractAttribute(WrapperName="DownloadChunk", WrapperNamespace="http://tempuri.org/", IsWrapped=true)]
    public partial class DownloadChunkRequest {
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=0)]
        public WebServiceSettings wss;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=1)]
        public string filePath;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=2)]
        public long offset;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=3)]
        public int bufferSize;
        
        public DownloadChunkRequest() {
        }
        
        public DownloadChunkRequest(WebServiceSettings wss, string filePath, long offset, int bufferSize) {
            this.wss = wss;
            this.filePath = filePath;
            this.offset = offset;
            this.bufferSize = bufferSize;
        }
    }
}
