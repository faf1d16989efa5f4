using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterWhiteBalance"/> default implementation.
    /// </summary>
    public class CaptureParameterWhiteBalance : ICaptureParameterWhiteBalance
    #region                                                         Fields

    {
        /// <summary>
        /// Stored by reference, not copied; each support check enumerates the caller's sequence
        /// again.
        /// </summary>
        private readonly IEnumerable<WhiteBalanceType> m_SupportedTypes;

        #endregion                                                      Fields

        #region                                                         Constructors

        /// <summary>
        /// Constructor CaptureParameterWhiteBalance.
        /// </summary>
        /// <param name="supportedTypes">The supported white balance types.</param>
        /// <param name="defaultWhiteBalance">The initial white balance type.</param>
        public CaptureParameterWhiteBalance(IEnumerable<WhiteBalanceType> supportedTypes, WhiteBalanceType defaultWhiteBalance)
        {
            m_SupportedTypes = supportedTypes;
            // The initial type is not checked against the supported list.
            WhiteBalanceType = defaultWhiteBalance;
        }

        #endregion                                                      Constructors

        #region                                                         Functions

        #endregion                                                      Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets current <see cref="CaptureParameterType"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterWhiteBalance; }
        }

        #endregion

        #region Implementation of ICaptureParameterWhiteBalance

        /// <summary>
        /// <see cref="ICaptureParameterWhiteBalance.ListSupportedWhiteBalanceTypes"/>
        /// </summary>
        /// <returns>IEnumerable of WhiteBalanceType.</returns>
        public IEnumerable<WhiteBalanceType> ListSupportedWhiteBalanceTypes()
        {
            return m_SupportedTypes;
        }

        /// <summary>
        /// <see cref="ICaptureParameterWhiteBalance.IsSupported"/>
        /// </summary>
        /// <param name="whiteBalanceType">The requested white balance type.</param>
        /// <returns>True if the white balance type is supported otherwise false.</returns>
        public bool IsSupported(WhiteBalanceType whiteBalanceType)
        {
            // Membership only; the property setter does not call this check.
            return ListSupportedWhiteBalanceTypes().Contains(whiteBalanceType);
        }

        /// <summary>
        /// <see cref="ICaptureParameterWhiteBalance.WhiteBalanceType"/>
        /// </summary>
        public WhiteBalanceType WhiteBalanceType { get; set; }

        #endregion
    }
}
