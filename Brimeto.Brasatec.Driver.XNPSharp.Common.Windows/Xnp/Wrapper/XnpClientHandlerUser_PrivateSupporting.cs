namespace Brimeto.Xnp.Wrapper
{
    internal partial class XnpClientHandlerUser
    {
        #region Dispose and Finalize

        /// <summary>
        /// Makes Dispose run only once, whether it is called directly or from the finalizer.
        /// </summary>
        private bool m_disposed; // To detect redundant calls

        /// <summary>
        /// Releases the unmanaged resources allocated by this object and optionally releases the managed resources.
        /// </summary>
        /// <param name="disposing">True to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
        protected override void Dispose(bool disposing)
        {
            if (!m_disposed)
            {
                // Set before calling the base class, so a call back into Dispose during base
                // cleanup does nothing.
                m_disposed = true;

                base.Dispose(disposing);
            }
        }

        #endregion
    }
}
