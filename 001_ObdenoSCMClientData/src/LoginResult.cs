/*
 * Pairs a login outcome with its message text; the only constructor sets both, and both can be
 * reassigned afterwards.
 */
using Obdeno.SCMClient.Data.entities;

namespace Obdeno.SCMClient.Data
{
    public class LoginResult
    {
        #region Properties
        public string Message { get; set; }
        public LoginResultType Result { get; set; }
        #endregion


        public LoginResult(LoginResultType loginResult, string message)
        {
            this.Result = loginResult;
            this.Message = message;
        }
    }
}
