/*
 * Presents the angular resolution of a scanner, held behind an IScanResolutionProxy, as a
 * ResolutionAngular value. The angular part is fetched from the proxy on every access, and values
 * are converted between SphericalAnglesProxy and SphericalAngles. The interval is also mirrored
 * into the base class: once at construction through UpdateFromProxy, and again on every set.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Scanner;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;
using Brimeto.Brasatec.Interfaces.Scanner;

namespace Metadata
{
    internal class ResolutionAngularAdapter
        : ResolutionAngular, IProxyObjectHolder<IScanResolutionProxy>
    {
        private readonly IScanResolutionProxy wrappedClass;

        public ResolutionAngularAdapter(IScanResolutionProxy proxyObject)
        {
            this.wrappedClass = proxyObject;
            // Copies the proxy's current interval into the base, so the base value matches the
            // proxy from the start.
            this.UpdateFromProxy();
        }

        public IScanResolutionProxy ProxyObject
        {
            get { return this.wrappedClass; }
        }

        public override SphericalAngles IntervalInRadian
        {
            get
            {
                // The getter reads the proxy each time, not the base copy, so it also reflects
                // changes made directly on the proxy.
                var proxy = this.AngularProxy.getIntervalInRadian();
                return new SphericalAngles(proxy.getHorizontalAngle(), proxy.getVerticalAngle());
            }
            set
            {
                // Sets the base copy first, then pushes the same horizontal and vertical angles to
                // the proxy.
                base.IntervalInRadian = value;
                this.AngularProxy.setIntervalInRadian(new SphericalAnglesProxy(value.HorizontalAngle, value.VerticalAngle));
            }
        }

        public override SphericalAngles ResolutionMax
        {
            get
            {
                // Calls getResolutionMax twice, once for each component; nothing is cached between
                // the two reads.
                return new SphericalAngles(this.AngularProxy.getResolutionMax().getHorizontalAngle(), this.AngularProxy.getResolutionMax().getVerticalAngle());
            }
        }

        public override SphericalAngles ResolutionMin
        {
            get
            {
                return new SphericalAngles(this.AngularProxy.getResolutionMin().getHorizontalAngle(), this.AngularProxy.getResolutionMin().getVerticalAngle());
            }
        }

        private IResolutionAngularProxy AngularProxy
        {
            // Resolved anew on each access through the static accessor on the proxy interface.
            get { return IScanResolutionProxy.getResolutionAngular(this.ProxyObject); }
        }

        /// <summary>
        /// Call this after the proxy's interval has changed outside this adapter, to refresh the
        /// base copy.
        /// </summary>
        public void UpdateFromProxy()
        {
            var proxy = this.AngularProxy.getIntervalInRadian();
            base.IntervalInRadian = new SphericalAngles(proxy.getHorizontalAngle(), proxy.getVerticalAngle());

        }
    }
}
