namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
    using System;

    /// <summary>
    /// Base implementation of brasatec option code interface.
    /// </summary>
    public abstract class BrasatecOptionCodeBase : Brimeto.Brasatec.Interfaces.Gnss.IBrasatecOptionCode
    {
        #region Implementations of Interfaces.Gnss.IBrasatecOptionCode

        /// <summary>
        /// Get interface type.
        /// </summary>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            get
            {
                return Brimeto.Brasatec.Interfaces.Gnss.InterfaceTypeGnss.OptionCode;
            }
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.IBrasatecOptionCode.InstallOptionCode"/>
        /// </summary>
        /// <param name="code"></param>
        public abstract void InstallOptionCode(string code);

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.IBrasatecOptionCode.BeginInstallOptionCode"/>
        /// </summary>
        /// <param name="code"></param>
        /// <param name="asyncCallback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginInstallOptionCode(string code, AsyncCallback asyncCallback, object state)
        {
            // The synchronous InstallOptionCode does the work; this only wraps it for the
            // Begin/End pattern, so derived classes normally override InstallOptionCode alone.
            return AsyncHelper.BeginMethod<string>(this.InstallOptionCode, code, asyncCallback, state);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.IBrasatecOptionCode.BeginInstallOptionCode(string,System.AsyncCallback)"/>
        /// </summary>
        /// <param name="code"></param>
        /// <param name="asyncCallback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginInstallOptionCode(string code, AsyncCallback asyncCallback)
        {
            // Passes a null state object, so callers of this overload get no state back from the
            // async result.
            return this.BeginInstallOptionCode(code, asyncCallback, null);
        }

        /// <summary>
        /// see: <see cref="Interfaces.Gnss.IBrasatecOptionCode.EndInstallOptionCode"/>
        /// </summary>
        /// <param name="asyncResult"></param>
        public virtual void EndInstallOptionCode(IAsyncResult asyncResult)
        {
            // Blocks until the install finishes, and surfaces any failure the install raised on
            // the caller's thread.
            AsyncHelper.EndMethod(asyncResult);
        }

        #endregion
    }
}
