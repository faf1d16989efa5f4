/*
 * Pairs an XNP link description with the PIN and PUK to use for it. The link description can only
 * be set by the constructor, while PIN and PUK may be changed later.
 */
using Brimeto.Xnp.Wrapper;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    internal class LinkInfo
    {
        /// <summary>
        /// Stored as given; null is accepted.
        /// </summary>
        private string _pin;
        private string _puk;
        private XnpLinkInfo _xnpLinkInfo;

        #region ctor
        public LinkInfo(XnpLinkInfo xnpLinkInfo, string pin, string puk)
        {
            XnpLinkInfo = xnpLinkInfo;
            Pin = pin;
            Puk = puk;
        }
        #endregion

        #region Properties
        public string Pin
        {
            get { return _pin; }
            set { _pin = value; }
        }

        public string Puk
        {
            get { return _puk;}
            set { _puk = value; }
        }
        public XnpLinkInfo XnpLinkInfo
        {
            get { return _xnpLinkInfo; }
            private set { _xnpLinkInfo = value; }
        }
        #endregion
    }
}
