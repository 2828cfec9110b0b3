/*
 * Reply message of the DownloadChunk call; its wrapped body holds one member, the chunk's bytes,
 * carried as base64 in the XML.
 */
namespace Obdeno.SCMClient.Data.SCMService {
    using System.ServiceModel;
    
    
    /// <remarks/>
    [MessageContractAttribute(WrapperName="DownloadChunkResponse", WrapperNamespace="http://tempuri.org/", IsWrapped=true)]
    public partial class DownloadChunkResponse {
        
        [MessageBodyMemberAttribute(Namespace="http://tempuri.org/", Order=0)]
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] DownloadChunkResult;
        
        public DownloadChunkResponse() {
        }
        
        /// <summary>
        /// Sets the only body member; the parameterless constructor leaves it null until
        /// deserialization or assignment fills it.
        /// </summary>
        public DownloadChunkResponse(byte[] DownloadChunkResult) {
            this.DownloadChunkResult = DownloadChunkResult;
        }
    }
}
