/*
 * Wraps a PUK as a connection parameter of type Puk. The constructor rejects null and empty
 * values, but the setter does not.
 */
using System;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterPuk : IConnectionParameterPuk
    {
        private string _Puk;

        public ConnectionParameterPuk()
        {
        }

        public ConnectionParameterPuk(string puk)
            : this()
        {
            if (puk == null)
                throw new ArgumentNullException("puk");
            if (puk == String.Empty)
                throw new ArgumentException("PUK must not be an empty string.", "puk");

            Puk = puk;
        }

        /// <summary>
        /// No checks are made here, so an instance built with the parameterless constructor can
        /// hold a null or empty PUK.
        /// </summary>
        public virtual string Puk
        {
            get { return _Puk; }
            set { _Puk = value; }
        }

        public ConnectionParameterType Type
        {
            get { return ConnectionParameterType.Puk; }
        }
    }
}
