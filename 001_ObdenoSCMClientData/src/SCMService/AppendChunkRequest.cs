namespace Obdeno.SCMClient.Data.SCMService {
    using System.ServiceModel;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [MessageContractAttribute(WrapperName="AppendChunk", WrapperNamespace="http://tempuri.org/", IsWrapped=true)]
    public partial class AppendChunkRequest {
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=0)]
        public WebServiceSettings wss;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=1)]
        public string fileName;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=2)]
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] buffer;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=3)]
        public long offset;
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=4)]
        public int bytesRead;
        
        public AppendChunkRequest() {
        }
        
        public AppendChunkRequest(WebServiceSettings wss, string fileName, byte[] buffer, long offset, int bytesRead) {
            this.wss = wss;
            this.fileName = fileName;
            this.buffer = buffer;
            this.offset = offset;
            this.bytesRead = bytesRead;
        }
    }
}
