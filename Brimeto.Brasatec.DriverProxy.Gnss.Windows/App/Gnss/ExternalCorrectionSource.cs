/*
 * Wraps a correction data source proxy for externally fed correction data, where the data format
 * is the only setting kept in sync. The constructor passes the proxy's supported formats to the
 * base class. The DataFormat setter pushes changes to the proxy, and UpdateFromProxy pulls the
 * proxy's format back into the base class.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    internal class ExternalCorrectionSource : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.CorrectionDataSourceExternalCorrectionDataSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        #region Private Fields

        private ICorrectionDataSourceProxy m_ProxyObject;

        #endregion Private Fields

        #region PublicConstructors

        public ExternalCorrectionSource (ICorrectionDataSourceProxy proxyObject) : base (CorrectionFormatTable.EnumerateSupportedFormats (ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced (proxyObject)))
        {
            ProxyObject = proxyObject;
        }

        #endregion PublicConstructors

        #region Public Properties

        #region IProxyObjectHolder<ICorrectionDataSourceProxy>

        public ICorrectionDataSourceProxy ProxyObject
        {
            get { return m_ProxyObject; }
            private set { m_ProxyObject = value; }
        }

        #endregion IProxyObjectHolder<ICorrectionDataSourceProxy>

        public override CorrectionDataFormat DataFormat
        {
            get { return base.DataFormat; }
            set
            {
                base.DataFormat = value;
                // Stores the value locally first, then maps it through CorrectionFormatTable and
                // writes it through the proxy's advanced interface.
                ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced (ProxyObject).setDataFormat (CorrectionFormatTable.Map.MapKeyToValue (value));
            }
        }

        #endregion PublicProperties

        #region PublicMethods

        public void UpdateFromProxy ()
        {
            // Assigns base.DataFormat directly instead of the DataFormat property, so reading the
            // format from the proxy does not call setDataFormat and send the same value straight
            // back.
            base.DataFormat = CorrectionFormatTable.Map.MapValueToKey (ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced (ProxyObject).getDataFormat ());
        }

        #endregion PublicMethods
    }
}
