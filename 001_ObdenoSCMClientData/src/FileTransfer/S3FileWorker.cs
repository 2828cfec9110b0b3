/*
 * Declares an empty worker with no fields and no behaviour.
 */
#region Using Directives


#endregion

namespace Obdeno.SCMClient.Data.FileTransfer
{
  internal class S3FileWorker
  {

    #region Constructor

    public S3FileWorker()
    {
    }

    #endregion

  }
}
