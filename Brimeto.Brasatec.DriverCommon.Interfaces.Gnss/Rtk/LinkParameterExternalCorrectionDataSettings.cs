using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Defauls link parameter for transferring additional external correction data.
    /// </summary>
    public class LinkParameterExternalCorrectionDataSettings : ILinkParameterExternalCorrectionDataSettings
    {
        private readonly InputCorrectionDataDelegate _inputCorrectionData;

        private readonly ResetCorrectionDataDelegate _resetCorrectionData;

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterExternalCorrectionDataSettings"/> class.
        /// </summary>
        /// <param name="inputCorrectionData">Method that passes correction data on.</param>
        /// <param name="resetCorrectionData">Method that resets the correction data.</param>
        public LinkParameterExternalCorrectionDataSettings(InputCorrectionDataDelegate inputCorrectionData, ResetCorrectionDataDelegate resetCorrectionData)
        {
            _inputCorrectionData = inputCorrectionData;

            _resetCorrectionData = resetCorrectionData;
        }

        #region Public Methods

        #region InputCurrentCorrectionData

        /// <summary>
        /// Inputs additional correction data to Position Engine.
        /// </summary>
        /// <param name="data">External correction data.</param>
        public void InputCorrectionData(byte[] data)
        {
            // A null array throws here when its Length is read, before the delegate runs; the
            // length passed is the whole array.
            _inputCorrectionData(data, (uint)data.Length);
        }

        /// <summary>
        /// Inputs additional correction data to Position Engine.
        /// </summary>
        /// <param name="data">External correction data.</param>
        /// <param name="length">Number of correction data bytes.</param>
        public void InputCorrectionData(byte[] data, uint length)
        {
            // The length is passed on unchecked, so the caller must keep it no larger than
            // data.Length.
            _inputCorrectionData(data, length);
        }

        #endregion

        #region ResetCorrectionData
        /// <summary>
        /// Resets current correction data.
        /// </summary>
        public void ResetCorrectionData()
        {
            // The stored delegate is called without a null check, so constructing with null makes
            // this throw.
            _resetCorrectionData();
        }
        #endregion
        #endregion

        #region ILinkParameter Members

        /// <summary>
        /// Gets the type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.CORRECTIONDATAFROMEXTERNALORIGIN;

        #endregion

        /// <summary>
        /// Method that passes external correction data on.
        /// </summary>
        /// <param name="data">External correction data.</param>
        /// <param name="length">Number of correction data bytes.</param>
        public delegate void InputCorrectionDataDelegate(byte[] data, uint length);

        /// <summary>
        /// Method that resets the current correction data.
        /// </summary>
        public delegate void ResetCorrectionDataDelegate();
    }
}
